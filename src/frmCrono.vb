''' <summary>
''' The works schedule: its activities (lavorazioni), each with the computo articles grouped
''' under it and their amount. FGrid1 columns: 0 activity name, 1 times (kept as read), 2 amount
''' ("-" on the site rows, which group no articles), 3 grouped articles ("row¥chapter¥ref¥..."
''' joined by "¶"), 4 incidence %. The last two rows are the totals. frmGestioneGruppi copies
''' columns 0-3 of the rows without "-" into its grid; frmAssociazioni groups the articles and
''' hands the groups back through GestioneRighi.
''' </summary>
Public Class frmCrono
    Private FMenu As New formMenu

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        FGrid1.ColumnCount = 5
        FGrid1.RowCount = 0

        FGrid1.Columns(0).HeaderText = "Attività del Crono Programma"
        FGrid1.Columns(2).HeaderText = "Importo"
        FGrid1.Columns(4).HeaderText = "Incidenza %"
        FGrid1.Columns(1).Visible = False
        FGrid1.Columns(3).Visible = False

        FGrid1.Columns(0).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        FGrid1.Columns(2).Width = 120
        FGrid1.Columns(4).Width = 90
        FGrid1.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        FGrid1.Columns(4).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight

        ' Sorting would move the totals off the last two rows.
        For Each Cl As DataGridViewColumn In FGrid1.Columns
            Cl.SortMode = DataGridViewColumnSortMode.NotSortable
        Next
    End Sub

    Private Sub frmCrono_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Width = My.Forms.frmFoglioLavoro.Width
        Height = My.Forms.frmFoglioLavoro.ClientSize.Height

        CambiaMenu()

        Label1.Text = "CRONO PROGRAMMA - " & IO.Path.GetFileName(Cliente) & vbCrLf &
                      "Attività con le voci di computo raggruppate e i relativi importi"
        Label1.SetBounds(FMenu.Width + 2, 5, ClientSize.Width - FMenu.Width - 6, 42)
        FGrid1.SetBounds(FMenu.Width + 2, 50, ClientSize.Width - FMenu.Width - 6, ClientSize.Height - 54)

        If FGrid1.RowCount = 0 Then CaricaRaggruppamento()

        ' As in frmGestioneCapitolato, frmAssociazioni is hosted and dropped at once: loading it
        ' works the group amounts out again from the computo's current articles. Mono ignores
        ' Close on a hosted form while a modal form (the worksheet) is active, so it is disposed.
        Comp = "_Crn"
        CreaOggetto(My.Forms.frmAssociazioni, Me, FMenu.Width, 0, Me.Width - FMenu.Width, Me.Height, 0, "R", 1, 0)
        DaRaggruppamenti(My.Forms.frmGestioneGruppi.FGrid1)
        My.Forms.frmAssociazioni.Dispose()
        Comp = "computo"

        CenterToScreen()
    End Sub

    Private Sub frmCrono_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        MyBase.Dispose()
    End Sub

    Private Sub CambiaMenu()
        FMenu.AzzeraMenu(Nothing)
        Dim Mn() As String = {"C H I U D I|30",
                  "..[9/§]Raggruppamenti Voci di Computo per:|40",
                  "-Attività del Crono Programma|30",
                  ".."}

        CreaOggetto(FMenu, Me, 0, 0, 150, ClientSize.Height, 0, "LTB", 1, 0)
        FMenu.CreaListaMenu(Mn, 0)

        For Each Ctrl As Control In FMenu.Controls
            AddHandler Ctrl.Click, AddressOf ClicMenu
        Next
    End Sub

    Public Sub ClicMenu(ByVal sender As System.Object, ByVal e As System.EventArgs)
        If sender.tag = "/" Or CType(sender.BackColor, Color) = Color.Yellow Then Exit Sub

        Dim Mn As String = formMenu.txtMenu(sender, -1, "")

        If Mn = "chiudi" Then
            Close()

        ElseIf Mn.StartsWith("attivit") Then
            ' frmGestioneGruppi.RigoCorrente starts from the current row, which must not be a total.
            Dim R As Int16 = 0
            If FGrid1.CurrentCell IsNot Nothing Then R = FGrid1.CurrentCell.RowIndex
            If R > FGrid1.RowCount - 3 Then R = FGrid1.RowCount - 3
            If R < 0 Then R = 0
            FGrid1.CurrentCell = FGrid1(0, R)

            Comp = "_Crn"
            ' Load gives frmAssociazioni this form's bounds too, but under Mono a size set while
            ' the dialog's window is being mapped is not kept.
            My.Forms.frmAssociazioni.Bounds = Bounds
            My.Forms.frmAssociazioni.ShowDialog()
            Comp = "computo"
        End If
    End Sub

    ''' <summary>
    ''' Reads Cliente_Crn, one line per activity: name, times, amount and articles joined by tabs.
    ''' With no file the schedule starts from the list in Gruppi\LavorazioniCrono\Edilizia (or
    ''' the older Gruppi\Crn_Edilizia.txt), between the site set-up and dismantling rows. The two
    ''' totals are always added.
    ''' </summary>
    Public Sub CaricaRaggruppamento()
        Dim Righi() As String = LeggeScriveFile(Cliente & "_Crn", "", "R", True, Nothing)
        Dim V() As String

        FGrid1.RowCount = 0
        If Righi.Length > 0 Then
            For I As Int16 = 0 To Righi.Length - 1
                V = Righi(I).Split(vbTab)
                ReDim Preserve V(3)
                FGrid1.Rows.Add(V(0), V(1), V(2), V(3))
            Next
        Else
            Dim F As String = Application.StartupPath & "\Gruppi\LavorazioniCrono\Edilizia"
            Dim F1 As String = Application.StartupPath & "\Gruppi\Crn_Edilizia.txt"
            If Not IO.File.Exists(F) And IO.File.Exists(F1) Then F = F1
            If Not IO.File.Exists(F) Then CreaDefGruppi(Application.StartupPath & "\Gruppi\LavorazioniCrono")

            Righi = LeggeScriveFile(F, "", "R", True, Nothing)
            FGrid1.Rows.Add("ALLESTIMENTO CANTIERE", "", "-", "")
            For I As Int16 = 0 To Righi.Length - 1
                If Righi(I).Trim <> "" Then FGrid1.Rows.Add(Righi(I).Trim, "", "", "")
            Next
            FGrid1.Rows.Add("SMONTAGGIO CANTIERE", "", "-", "")
        End If

        AggiungeTotali()
    End Sub

    ''' <summary>
    ''' T = "salva": the groups of frmGestioneGruppi (R is its current row) go back into FGrid1
    ''' and the schedule is written to Cliente_Crn, every row but the totals.
    ''' </summary>
    Public Sub GestioneRighi(ByVal T As String, ByVal R As Int16)
        If T <> "salva" Then Exit Sub

        Dim Testa As Int16 = DaRaggruppamenti(My.Forms.frmGestioneGruppi.FGrid1)

        Dim Fl As Int16 = FreeFile()
        FileOpen(Fl, Cliente & "_Crn", OpenMode.Output)
        For Z As Int16 = 0 To FGrid1.RowCount - 3
            PrintLine(Fl, FGrid1(0, Z).Value & vbTab & FGrid1(1, Z).Value & vbTab & FGrid1(2, Z).Value & vbTab & FGrid1(3, Z).Value)
        Next
        FileClose(Fl)

        If My.Forms.frmAssociazioni.lbSalva IsNot Nothing Then
            My.Forms.frmAssociazioni.lbSalva.Enabled = False
            My.Forms.frmAssociazioni.lbAnnulla.Enabled = False
        End If

        ' Group row R comes after the leading "-" rows.
        R += Testa
        If R > FGrid1.RowCount - 3 Then R = FGrid1.RowCount - 3
        If R >= 0 Then FGrid1.CurrentCell = FGrid1(0, R)
    End Sub

    ''' <summary>
    ''' Rebuilds FGrid1 from the groups in G (columns 1-4 of frmGestioneGruppi). The "-" rows
    ''' before the first activity stay on top and the others go to the bottom, the layout
    ''' RigoCorrente expects. Returns the number of leading "-" rows.
    ''' </summary>
    Private Function DaRaggruppamenti(ByVal G As DataGridView) As Int16
        Dim Testa As New List(Of Object()), Coda As New List(Of Object())
        Dim Primo As Boolean = True

        For Z As Int16 = 0 To FGrid1.RowCount - 3
            If FGrid1(2, Z).Value = "-" Then
                Dim Rg() As Object = {FGrid1(0, Z).Value, FGrid1(1, Z).Value, "-", FGrid1(3, Z).Value}
                If Primo Then Testa.Add(Rg) Else Coda.Add(Rg)
            Else
                Primo = False
            End If
        Next

        FGrid1.RowCount = 0
        For Each Rg As Object() In Testa : FGrid1.Rows.Add(Rg) : Next
        For K As Int16 = 0 To G.RowCount - 1
            ' The blank row frmGestioneGruppi keeps in a grid with no groups is not an activity.
            If G(1, K).Value & G(4, K).Value = "" Then Continue For
            FGrid1.Rows.Add(G(1, K).Value, G(2, K).Value, G(3, K).Value, G(4, K).Value)
        Next
        For Each Rg As Object() In Coda : FGrid1.Rows.Add(Rg) : Next

        AggiungeTotali()
        Return Testa.Count
    End Function

    ''' <summary>
    ''' Adds the two totals (the activities, and the whole works amount) and each row's incidence
    ''' on the whole works amount.
    ''' </summary>
    Private Sub AggiungeTotali()
        Dim Tot As Double = 0, Gen As Double = ConIncremento(TotalGen(0), True)

        For Z As Int16 = 0 To FGrid1.RowCount - 1
            Tot += Val(CompattaMoneta(FGrid1(2, Z).Value))
            FGrid1.Rows(Z).DefaultCellStyle.ForeColor = FGrid1.DefaultCellStyle.ForeColor
            If FGrid1(2, Z).Value = "-" Then FGrid1.Rows(Z).DefaultCellStyle.ForeColor = Color.Gray
        Next

        FGrid1.Rows.Add("TOTALE delle Attività", "", Formatta(Tot, "", "0,00"), "")
        FGrid1.Rows.Add("IMPORTO COMPLESSIVO dei Lavori", "", Formatta(Gen, "", "0,00"), "")

        Fonte(0, 9, 1, 0, 0)
        For Z As Int16 = FGrid1.RowCount - 2 To FGrid1.RowCount - 1
            FGrid1.Rows(Z).DefaultCellStyle.BackColor = Color.Bisque
            FGrid1.Rows(Z).DefaultCellStyle.Font = Fnt
        Next

        For Z As Int16 = 0 To FGrid1.RowCount - 1
            FGrid1(4, Z).Value = ""
            Dim Imp As Double = Val(CompattaMoneta(FGrid1(2, Z).Value))
            If Gen > 0 And Imp <> 0 Then FGrid1(4, Z).Value = Format(Imp / Gen * 100, "0.000")
        Next
    End Sub
End Class
