Public Class frmCalendario

    Public Sub New()

        ' Chiamata richiesta da Progettazione Windows Form.
        InitializeComponent()

        ' Inserire il codice di inizializzazione necessario dopo la chiamata a InitializeComponent().
        ' Imposta lo schema dei colori non predefinito per il calendario
        Me.MonthCalendar1.BackColor = SystemColors.Info
        Me.MonthCalendar1.ForeColor = Color.FromArgb(192, 0, 192)
        Me.MonthCalendar1.TitleBackColor = Color.Purple
        Me.MonthCalendar1.TitleForeColor = Color.Yellow
        Me.MonthCalendar1.TrailingForeColor = Color.FromArgb(192, 192, 0)

        ' Cerchiare la data di oggi
        MonthCalendar1.ShowTodayCircle = True

    End Sub

    Private Sub frmCalendario_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load

        ' Adatta la larghezza della form
        Me.Width = MonthCalendar1.Width + txtEdit.Width + 20

        ' Per sicurazza, é già sceso da solo
        If Me.Left < 0 Then Me.Left = 0
        Button4.Width = Label2.Left + Label2.Width - Button4.Left + 5
        Dim Altezza As Short = MonthCalendar1.Top + MonthCalendar1.Height
        Dim Altezza2 As Short = RadioButton3.Top + RadioButton3.Height
        ' The radio buttons can extend below the calendar; the panel goes under whichever is
        ' lower.
        If (RadioButton3.Visible) And (Altezza2 > Altezza) Then Altezza = Altezza2
        ' Adatta l'altezza del panel
        Panel1.Height = Label3.Top + Label3.Height + 2


        ' Adatta l'altezza della form
        Me.Height = Altezza + Panel1.Height + (Me.Height - Me.ClientSize.Height)
        ' Adatta il top del panel
        Panel1.Top = Altezza

        ' Mantiene la form in primo piano
        Me.TopMost = True

    End Sub


    Public Sub DataDiDefault(ByVal A As String, Optional ByVal B As String = "")

        ' A è una data qualsiasi nel formato 19/09/2014 o vuota
        'Non è detto che sia anche una data ISO

        'Adesso è una data ISO inserita nella struttura
        Dim Rng As SelectionRange = New SelectionRange()
        If A Is Nothing Then A = ""
        If Val(Replace(A, "--", "01")) = 0 Then A = ""
        If A.Contains("--") Then RadioButton2.Checked = True
        If A.Contains("/--/") Then RadioButton3.Checked = True
        A = Replace(A, "--", "01")

        If A = "" Then
            ' Oggi
            ' Assegna la data di oggi
            ' La struttura della data è Month/Day/Year 9/19/2014
            A = MonthCalendar1.TodayDate.Year.ToString
        Else
            Rng.Start = Date.Parse(A)
            Rng.End = Date.Parse(A)
            MonthCalendar1.SelectionRange = Rng
            A = MonthCalendar1.SelectionRange.Start.Year.ToString
        End If


        ' This raises ValueChanged and must lie within the scrollbar's current Minimum..Maximum;
        ' the B range is applied only afterwards.
        HScrollBar1.Value = Val(A)

        ' Serve per imposatare le label
        Dim y As Integer = Today.Month + 1
        ' Valori impostati dall'utente
        ' Imposta la data minima consentita nel control
        If B <> "" Then

            Dim Minimo As String = ""

            ' Minimo must be read before B is cut down to its part before "/". For example,
            ' "2014/06" gives year 2014 and month 06.
            If (B.Contains("/")) Then Minimo = B.Split("/")(1)
            If (B.Contains("/")) Then B = B.Split("/")(0)

            'B è vuota nel caso in cui bisogna considerare solo il mese anno ad esempio 06/2014

            If Not B.Contains(",") Then
                ' A single year becomes "year,year", so only that year is allowed and year editing
                ' is disabled.
                B = B & "," & B
                txtEdit.Enabled = False
                HScrollBar1.Enabled = False
            End If
            ' Days per month with a placeholder at index 0, so the month number indexes it
            ' directly.
            Dim MM As String = "0 31 28 31 30 31 30 31 31 30 31 30 31"
            If Minimo <> "" Then
                ' These string-to-Date assignments are converted with the current culture, which
                ' must read the day first.
                MonthCalendar1.MinDate = "01/" & Minimo & "/" & B.Split(",")(0)
                A = B.Split(",")(0)
                ' Anno Bisestile

                If Val(A) Mod 4 = 0 Then MM = MM.Replace("28", "29")
                ' For Minimo "02" and A "2016" this gives "29/02/2016".
                MonthCalendar1.MaxDate = MM.Split()(Val(Minimo)) & "/" & Minimo & "/" & A
            Else
                MonthCalendar1.MinDate = "01/01/" & B.Split(",")(0)
                MonthCalendar1.MaxDate = "31/12/" & B.Split(",")(1)

            End If

            HScrollBar1.Minimum = CShort(MonthCalendar1.MinDate.Year)
            ' A scrollbar's Value can only reach Maximum - LargeChange + 1, so LargeChange - 1 is
            ' added. With the default LargeChange of 10 and years 2010..2020, Maximum is 2029 and
            ' 2020 stays reachable.
            HScrollBar1.Maximum = CShort(MonthCalendar1.MaxDate.Year) + (HScrollBar1.LargeChange - 1)
        End If

    End Sub

    Private Sub Button1_Click_1(sender As System.Object, e As System.EventArgs) Handles Button1.Click
        'Controlla se il valore in HScrollBar è compatibile con l'Anno di minimo e massimo impostati nella form
        ' Questo perchè l'utente può digitare un qualsiasi valore nel TxtEdit

        Dim AnnoMin As Short = MonthCalendar1.MinDate.Year
        Dim AnnoMax As Short = MonthCalendar1.MaxDate.Year
        ' TextChanged ignores out-of-range years, so the typed year is checked here and the dialog
        ' stays open.
        If (Val(txtEdit.Text) < AnnoMin) Or (Val(txtEdit.Text) > AnnoMax) Then

            txtEdit.Text = Str(HScrollBar1.Value)
            txtEdit.Focus()
            MsgBox("L'anno digitato non è corretto. E' stato assegnato l'anno della data corrente")

        Else

            ' Closing a dialog only hides it, so the form and Label2 stay readable. Label2 is ""
            ' after Annulla and "-" after Data Nulla. (A bare hide left the calling form disabled
            ' under Mono, which enables it again only when the dialog closes.)
            Me.Close()
        End If
    End Sub
    Private Sub Button2_Click_1(sender As System.Object, e As System.EventArgs) Handles Button2.Click
        Label2.Text = ""

        Me.Close()
    End Sub

    Private Sub Button3_Click(sender As System.Object, e As System.EventArgs) Handles Button3.Click
        Label2.Text = "-"

        Me.Close()

    End Sub

    Private Sub Button4_Click(sender As System.Object, e As System.EventArgs) Handles Button4.Click

        ' Data odierna
        Dim Dd As String = Date.Parse(Now).Day.ToString("00") & "/" & Date.Parse(Now).Month.ToString("00") & "/" & Date.Parse(Now).Year.ToString("0000")
        Dd = Date.Parse(Now).ToString("dd/MM/yyyy")

        Dim Oggi As System.DateTime = Now
        Dim Rng As SelectionRange = New SelectionRange()
        Rng.Start = Date.Parse(Oggi)
        Rng.End = Date.Parse(Oggi)
        MonthCalendar1.SelectionRange = Rng
        MonthCalendar1_DateSelected(Nothing, Nothing)

        txtEdit.Text = Oggi.Year


    End Sub

    Private Sub MonthCalendar1_DateChanged(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateChanged

        ' Changing the year text moves the scrollbar through TextChanged.
        txtEdit.Text = MonthCalendar1.SelectionRange.Start.Year

        ComponeData(1)

    End Sub
    Private Sub MonthCalendar1_DateSelected(sender As System.Object, e As System.Windows.Forms.DateRangeEventArgs) Handles MonthCalendar1.DateSelected
        ComponeData(1)


    End Sub
    Private Sub RadioButton1_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton1.CheckedChanged
        MonthCalendar1_DateSelected(Nothing, Nothing)


    End Sub

    Private Sub RadioButton2_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton2.CheckedChanged
        MonthCalendar1_DateSelected(Nothing, Nothing)


    End Sub

    Private Sub RadioButton3_CheckedChanged(sender As System.Object, e As System.EventArgs) Handles RadioButton3.CheckedChanged
        MonthCalendar1_DateSelected(Nothing, Nothing)

    End Sub

    Private Sub HScrollBar1_Scroll(sender As System.Object, e As System.Windows.Forms.ScrollEventArgs) Handles HScrollBar1.Scroll

        Dim I As Short = HScrollBar1.Value
        I = e.NewValue

    End Sub

    Private Sub HScrollBar1_ValueChanged(sender As System.Object, e As System.EventArgs) Handles HScrollBar1.ValueChanged

        Dim AnnoMin As String = MonthCalendar1.MinDate.Year
        Dim AnnoMax As String = MonthCalendar1.MaxDate.Year

        ' Principalmente si modifica se cambia ANNO
        ' Controlla i minimi massimi

        If (HScrollBar1.Value < Val(AnnoMin)) Or (HScrollBar1.Value > Val(AnnoMax)) Then

            ' Restoring from txtEdit raises ValueChanged again.
            HScrollBar1.Value = Val(txtEdit.Text)


        Else

            txtEdit.Text = HScrollBar1.Value

            ' Called without 1 so Label2 keeps the full dd/mm/yyyy date, which is parsed back
            ' below; a masked "--/..." form would not parse.
            ComponeData()

            AnnoMin = Label2.Text ' Contiene l'ultima data inserita dall'utente nel calendario


            Dim Rng As SelectionRange = New SelectionRange()
            Rng.Start = Date.Parse(AnnoMin)
            Rng.End = Date.Parse(AnnoMin)
            ' Setting SelectionRange outside MinDate..MaxDate throws; the exception is swallowed
            ' and the previous selection stays.
            Try

                MonthCalendar1.SelectionRange = Rng

            Catch ex As Exception

            End Try
        End If


    End Sub
    ''' <summary>
    ''' Builds Label2 (dd/mm/yyyy) and lbISO (yyyy-mm-dd) from the selected day and month and the
    ''' scrollbar year. Only I = 1 applies the radio-button mask.
    ''' </summary>
    Private Sub ComponeData(Optional ByVal I As Short = 0)
        ' Variabile, la data a seconda del formato scelto
        ' Impostatare prima MonthCalendar1.SelectionRange

        ' Nota"
        ' La struttura della data è Month/Day/Year 9/19/2014
        '           Mese  /  Giorno   /   Anno
        ' 1-7-2014           7-1-2014

        Dim S, A As String


        ' Formato della DATA NEL FORMATO ISO 8601:2004
        A = "yyyy-mm-dd"

        'Giorno
        S = MonthCalendar1.SelectionRange.Start.Day.ToString("00")
        A = A.Replace("dd", S)
        'Mese
        Dim Parte As String = MonthCalendar1.SelectionRange.Start.Month.ToString("00")
        A = A.Replace("mm", Parte)
        S = S & "/" & Parte
        'Anno
        Parte = HScrollBar1.Value.ToString
        A = A.Replace("yyyy", Parte)
        S = S & "/" & Parte

        ' Se l'anno non è bisestile
        If Val(Parte) Mod 4 <> 0 Then
            ' The year comes from the scrollbar, not the calendar, so a 29 February can land in a
            ' year not divisible by 4. For example, 29/02/2016 scrolled to 2017 shows 28/02/2017.
            S = S.Replace("29/02/", "28/02/")
            ' 29 Febbraio in un anno nn bisestile
            A = A.Replace("-02-29", "-02-28")
        End If

        If I = 1 Then
            ' Substring(3) drops "dd/" and Substring(6) drops "dd/mm/". For 19/09/2014 this gives
            ' "--/09/2014" or "--/--/2014".
            If RadioButton2.Checked Then S = "--/" & S.Substring(3)
            If RadioButton3.Checked Then S = "--/--/" & S.Substring(6)

        End If

        Label2.Text = S
        lbISO.Text = A

        ' DayOfWeek counts from Sunday = 0.
        I = MonthCalendar1.SelectionRange.Start.DayOfWeek
        Select Case I
            Case 0
                S = "Domenica"
            Case 1
                S = "Lunedì"
            Case 2
                S = "Martedì"
            Case 3
                S = "Mercoledì"
            Case 4
                S = "Giovedì"
            Case 5
                S = "Venerdì"
            Case 6
                S = "Sabato"
        End Select

        Label3.Text = S

    End Sub

    Private Sub txtEdit_KeyPress(sender As Object, e As System.Windows.Forms.KeyPressEventArgs) Handles txtEdit.KeyPress
        'Accept only numerics
        If Asc(e.KeyChar) = 8 Then Exit Sub

        ' Val returns 0 for any non-digit, so only digits, "0" and backspace get through.
        If (Val(e.KeyChar.ToString) = 0) And Not e.KeyChar.ToString = "0" Then
            e.Handled = True

        End If

    End Sub

    Private Sub txtEdit_TextChanged(sender As Object, e As System.EventArgs) Handles txtEdit.TextChanged
        ' Controlla i minimi massimi

        ' Consente all'utente di digitare qualunque anno.

        Dim AnnoMin As Short = MonthCalendar1.MinDate.Year
        Dim AnnoMax As Short = MonthCalendar1.MaxDate.Year

        If (Val(txtEdit.Text) < AnnoMin) Or (Val(txtEdit.Text) > AnnoMax) Then
            Exit Sub
        End If
        ' Only years within MinDate..MaxDate reach here, so CShort cannot overflow.
        HScrollBar1.Value = CShort(txtEdit.Text)

    End Sub
End Class
