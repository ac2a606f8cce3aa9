' Shows rich text in a borderless RichTextBox under a yellow title label, with either a single
' close button or a centred row of three answer buttons. Callers set properties before showing the
' form: Ubicazione or DaRisorse store bounds, EtichettaTitolo builds the title, and DaRisorse or
' Messaggio load the text. Resize applies the stored bounds when the form is modal and sizes the
' text box, asking VisualizzaComandi whether to leave room for the button panel. The first Paint
' runs AggiornamentoArchivioPrezzari with the CW value kept by DaRisorse, then puts a fixed notice
' in the box.
Imports System.IO
Imports Ionic.Zip
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Reflection
Imports Microsoft.Win32
Imports System.Drawing.Text

Public Class frmRTFHelp

    Dim Controllo As System.Windows.Forms.Control
    ''' <summary>
    ''' File path that btnChiudi_Click saves the text box to when the checkbox is shown.
    ''' </summary>
    Friend NumComunicato As String
    Friend TempoAttesa As Int16

    Public Sub New()
        InitializeComponent()
        Me.Rtf1.BorderStyle = Windows.Forms.BorderStyle.None
        Me.SaveFileDialog1 = New SaveFileDialog()
    End Sub

    Private Sub frmRTFHelp_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load


    End Sub
    Dim userInput As MemoryStream = New MemoryStream()
    Dim lbTitolo As Label = New Label()
    Dim CmpW As String = ""
    ''' <summary>
    ''' Stores left, top, width and height; a value of -1 means that bound is worked out in
    ''' frmRTFHelp_Resize instead.
    ''' </summary>
    WriteOnly Property Ubicazione(Optional ByVal p1 As Int16 = -1, Optional ByVal p2 As Int16 = -1, Optional ByVal p3 As Int16 = -1, Optional ByVal p4 As Int16 = -1) As Int16
        Set(ByVal value As Int16)
            Pl = p1
            Pt = p2
            Wr = p3
            Hr = p4
        End Set
    End Property
    Private Pl As Int16 = -1
    Private Pt As Int16 = -1
    Private Wr As Int16 = -1
    Private Hr As Int16 = -1
    ''' <summary>
    ''' The assigned Label is ignored; the form's own lbTitolo is added and styled, and each "¶" in
    ''' A starts a new line indented by one space.
    ''' </summary>
    WriteOnly Property EtichettaTitolo(ByVal A As String, Optional H As Int16 = 8) As Label
        Set(ByVal value As Label)
            With lbTitolo
                Me.Controls.Add(lbTitolo)
                .Text = " " + A.Replace("¶", vbCrLf + " ") 'Messaggio
                .Font = New Font("Arial", H, FontStyle.Bold)
                ' With AutoSize on and a minimum width equal to the client width, the label takes
                ' the height its text needs; switching AutoSize off keeps that height.
                .AutoSize = True
                .MinimumSize = New Point(Me.ClientSize.Width, 0)
                .AllowDrop = True
                .BackColor = Color.Yellow
                .AutoSize = False
                .BorderStyle = BorderStyle.FixedSingle
                .TextAlign = ContentAlignment.MiddleLeft
                Dim BD As Int16 = Rtf1.Left
                ' The offset by the text box margin pushes the label border just outside the
                ' client area on the left, top and right.
                .Location = New Point(-BD, -BD)
                .Size = New Point(Me.ClientSize.Width + (2 * BD), lbTitolo.Height + BD)
                .MinimumSize = New Point(0, 0)
                .Anchor = AnchorStyles.Top Or AnchorStyles.Left Or AnchorStyles.Right
            End With
        End Set
    End Property
    ''' <summary>
    ''' T is either literal RTF or empty, in which case value names a string resource; the text
    ''' after a "¶" in T is "caption/left,top,width,height", so "x¶OK/10,20,300,200" sets the button
    ''' caption to OK and the bounds to 10, 20, 300 and 200. A value of "/" loads no text and shows
    ''' the checkbox.
    ''' </summary>
    WriteOnly Property DaRisorse(Optional ByVal T As String = "", Optional CW As String = "") As String
        Set(ByVal value As String)
            '-----------------------------------------------------------------------------
            Dim SottoTitolo As String = ""
            CmpW = CW
            If T.Contains("¶") Then
                'Separo il messaggio dall'azione: T  e SottoTitolo
                '  La parte SottoTitolo contiene: Testo abbreviato del bottone e Coordinate per personalizzare la posizione e dimensioni
                SottoTitolo = T.Split("¶")(1)
                T = T.Split("¶")(0)
                If SottoTitolo.Contains("/") Then
                    'Separo la parte: Testo bottone/Coordinate
                    Me.btnChiudi.Text = SottoTitolo.Split("/")(0)
                    SottoTitolo = SottoTitolo.Split("/")(1)
                    Dim Xy() As String = SottoTitolo.Split(",")
                    Me.Pl = Val(Xy(0))
                    Me.Pt = Val(Xy(1))
                    Me.Wr = Val(Xy(2))
                    Me.Hr = Val(Xy(3))
                End If
            End If
            '-----------------------------------------------------------------------------
            Me.CheckBox1.Visible = (value = "/")
            ' Converts the border style enum to Boolean, so only FormBorderStyle.None hides the
            ' close button.
            Me.btnChiudi.Visible = Me.FormBorderStyle
            SottoTitolo = FormAvvio.NomeProgetto
            Dim manager As System.Resources.ResourceManager = Nothing
            If T = "" Then
                manager = New System.Resources.ResourceManager(SottoTitolo + ".Resources", System.Reflection.Assembly.GetExecutingAssembly)
            End If

            '-----------------------------------------------------------------------------
            Dim Ht As Int16 = 0
            If Me.lbTitolo.Text <> "" Then Ht = Me.lbTitolo.Height
            ' An empty title means EtichettaTitolo was never set; passing "¶" gives a label of two
            ' blank lines, which is then set to the close button height plus 6.
            If Ht = 0 Then 'NON E STATA usata la proprietà .EtichettaTitolo
                Ht = CType(Me.btnChiudi.Height + 6, Int16)
                Me.EtichettaTitolo("¶") = New Label
                Me.lbTitolo.Height = Ht
            End If
            If value <> "/" Then
                If T = "" Then
                    Me.Rtf1.Rtf = manager.GetString(value)
                Else
                    Me.Rtf1.Rtf = T
                End If
            End If
            ' Puts the text box just below the title, keeping the same margin as its left edge.
            Rtf1.Top = Ht + Rtf1.Left
        End Set
    End Property
    WriteOnly Property Messaggio() As String
        Set(ByVal value As String)
            Rtf1.Rtf = value
            Testo = value
        End Set
    End Property
    Private Testo As String

    Private Sub btnChiudi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnChiudi.Click

        ' The checkbox is visible only when DaRisorse was given "/", and only then is the text
        ' saved to NumComunicato.
        If Me.CheckBox1.Visible Then
            Dim RT As System.Windows.Forms.RichTextBox = Me.Rtf1
            Dim S As String = "Nota informativa letta in data " + Now.ToString("dd/MM/yyyy")
            If Me.CheckBox1.Checked Then
                RT.SelectionStart = 0
                RT.SelectionLength = 0
                ' Inserts the date line and a blank line at the very start, then colours just the
                ' date line red.
                RT.SelectedText = S + ControlChars.Lf + ControlChars.Lf
                RT.Select(0, S.Length)
                RT.SelectionColor = Color.Red
                RT.SelectionFont = New Font("Arial", 10, FontStyle.Regular)
            End If
            RT.SaveFile(Me.NumComunicato)
            RT = Nothing
        End If

        Me.Close()
    End Sub

    Private Sub Button2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button2.Click

        ' The RTF plus a trailing carriage return is built in memory first, then copied to
        ' whichever file the dialog returns.
        Rtf1.SaveFile(userInput, RichTextBoxStreamType.RichText)
        userInput.WriteByte(CType(13, Byte))

        userInput.Position = 0
        ' Création d'une fenêtre de filtre pour l'enregistrement
        SaveFileDialog1.OverwritePrompt = True
        SaveFileDialog1.FileName = ""
        SaveFileDialog1.DefaultExt = "Doc"
        SaveFileDialog1.Filter = "Text files (*.Doc)|*.Doc"
        SaveFileDialog1.InitialDirectory = Application.StartupPath
        Dim Dr As DialogResult = SaveFileDialog1.ShowDialog()
        If Dr = DialogResult.OK Then
            Dim file As Stream = SaveFileDialog1.OpenFile()
            userInput.Position() = 0
            userInput.WriteTo(file)
            file.Close()
        End If

    End Sub

    Private Sub frmRTFHelp_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing


    End Sub

    Private Sub frmRTFHelp_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize
        ' Each bound still at -1 is filled in: width and height default to the current size, and
        ' position centres the form, e.g. a working area 1920 wide and Wr 800 give Pl 560.
        If Me.Modal Then
            If Me.Wr = -1 Then Me.Wr = Me.Width
            If Me.Hr = -1 Then Me.Hr = Me.Height
            If Me.Pl = -1 Then Me.Pl = (My.Computer.Screen.WorkingArea.Width - Me.Wr) / 2
            If Me.Pt = -1 Then Me.Pt = (My.Computer.Screen.WorkingArea.Height - Me.Hr) / 2
            Me.SetBounds(Me.Pl, Me.Pt, Me.Wr, Me.Hr)
        End If
        With Me.Rtf1
            ' Fills the client area right and below the text box's own position.
            .Size = New Point(Me.ClientSize.Width - .Left, Me.ClientSize.Height - .Top)
            Dim NBt As Int16 = 0

            VisualizzaComandi(NBt)
            ' NBt comes back as -1 (True) only when the answer panel was laid out, and then the
            ' panel's height is taken off the bottom.
            If NBt Then .Height = .Height - Me.Panel1.Height
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        End With
    End Sub

    Private Sub Timer1_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Timer1.Tick

    End Sub
    Private Sub VisualizzaComandi(ByRef I As Int16)
        '----------------------------------------------------------------------VisualizzaComandi
        '
        Dim TestoBottoni = btnChiudi.Text
        ' Only the exact caption "Si,No,Chiudi" switches to three buttons; any other caption keeps
        ' the single close button.
        Select Case TestoBottoni
            Case "Si,No,Chiudi"
                Panel1.Controls.Add(Me.btnSi)
                Panel1.Controls.Add(Me.btnNo)
                Panel1.Controls.Add(Me.btnAnnulla)
            Case Else
                Exit Sub
        End Select
        '----------------------------------------------------------------------VisualizzaComandi
        Dim Pl As Int16 = 0
        Dim k As Int16 = 0
        '
        btnChiudi.Visible = False
        '
        For Each Controllo As Control In Panel1.Controls
            ' The k-th part of the caption goes to the k-th control in the panel, in the order
            ' they were added.
            Controllo.Text = TestoBottoni.Split(",")(k)
            k += 1

            Controllo.Location = New Point(Pl, 0)
            Pl += Controllo.Width
            Controllo.Visible = True
        Next
        Panel1.Width = Pl
        ' Centres the panel horizontally along the bottom edge of the client area.
        Panel1.Location = New Point((Me.ClientSize.Width - Pl) / 2, Me.ClientSize.Height - Panel1.Height)
        Panel1.Visible = True
        I = -1

    End Sub

    Private Sub btnSi_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSi.Click,
  btnNo.Click, btnAnnulla.Click
        ' The clicked button's caption replaces the whole content of the text box before the form
        ' closes.
        Rtf1.Text = sender.Text

        Me.Close()
    End Sub
    Dim bn As Int16  'contatore

    Private Sub frmRTFHelp_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        ' Counts paints so the work below runs on the first paint only.
        bn += 1
        If bn > 1 Then Exit Sub

        Me.btnChiudi.Visible = False
        ' Lets the hidden close button disappear from screen before the long call below starts.
        Application.DoEvents()

        Me.Rtf1.SelectionStart = Me.Rtf1.Text.Length
        AggiornamentoArchivioPrezzari(Me.CmpW)
        Me.Rtf1.Text = Me.Rtf1.Text.Replace("La Nuova Versione", "Ho copiato")
        Dim Presentazione As String = "{\rtf1{\fonttbl{\f0\fswiss\fcharset0 Arial;}{\f1\fnil\fcharset2 Symbol;}}"
        Presentazione += "\pard\f0\fs20\ql "   'RTF
        Presentazione += "\par\b L'Operazione di aggiornamento dell'Archivio Prezzari è terminata.\b0 "
        Presentazione += "\par\par Si avverte che la Procedura ""\b Gestione Prezzari\b0 "" contiene il Comando \par ""\b Visualizza Lista Prezzari da Web\b0 "", "
        Presentazione += "che rende disponibili i Prezzari in elenco."
        ' The fixed notice replaces everything in the box, and the close button comes back once it
        ' is shown.
        Me.Rtf1.Rtf = Presentazione

        Me.btnChiudi.Visible = True

    End Sub
End Class
