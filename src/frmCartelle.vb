' Drives a folder-and-file picker made of a drive list (lstComputer), a tree-like folder grid
' (GrigliaDir, column 0 the full path, column 1 the indented name) and a file grid that is FGrid2
' or a grid the host supplies. The host sets PannelloImmagine before VisualizzaLista, because
' VisualizzaLista does the first listing and that listing reads lbImmagine to select the shown
' image. Every navigation (drive click, folder click, shortcut buttons, ClicMenu) ends in
' PopolaGrigliaDir. It rebuilds or extends the folder grid, lists files through Flt, calls
' GestioneFile and writes the current folder to lbIndirizzo. Clicking a file swaps the preview
' image and keeps the first image's path in btnOrigine's caption so that image can be restored.
Imports System.IO

Public Class frmCartelle
    Dim tCartella As String, DelegApre As Button
    ''' <summary>
    ''' lbImmagine.Text holds the full path of the image in PicLogo; lbNoImmagine, when given, is
    ''' shown while that file does not exist.
    ''' </summary>
    Dim lbImmagine As Label, PicLogo As PictureBox, lbNoImmagine As Label
    ''' <summary>
    ''' When DgV is set, file listings go to it instead of FGrid2; Flt holds the wildcard patterns
    ''' used by every file listing.
    ''' </summary>
    Dim DgV As DataGridView, Flt() As String
    Friend lbIndirizzo As Label
    ''' <summary>
    ''' GestioneFile is called through DynamicInvoke with one Int16, 0 after each listed file and 1
    ''' once the listing ends, so its target must take a single Short.
    ''' </summary>
    Friend M() As String, GestioneCartelle As [Delegate], GestioneFile As [Delegate]
    ''' <summary>
    ''' A subfolder whose name, without extension, equals CartellaRiservata is left out of the
    ''' folder grid.
    ''' </summary>
    Friend CartellaRiservata As String
    Sub New()
        MyBase.New()
        ' The keys ClicMenu accepts match these labels lowercased without spaces, hyphens or
        ' apostrophes and cut at 30 characters, e.g. "Cartella di Lavoro definita dall'Utente"
        ' gives "cartelladilavorodefinitadallut".
        M = {".|0", _
             "MENU' PRECEDENTE|30", _
             "..[11/§]Cartelle di Sistema", _
             "-Documenti|24", _
             ".-Documenti Condivisi|24", _
             ".-Preferiti|24", _
             ".-DeskTop|24", _
             "..[11/§]Cartelle Utilizzate dal Programma", _
             "-Allocazione Programma|24", _
             ".-Cartella di Lavoro definita dal Programma|24", _
             ".-Cartella di Lavoro definita dall'Utente|24", _
             "..[11/§]Comandi", _
             "-CREA Nuova Cartella di Lavoro|24", _
             ".-RENDI CORRENTE la Cartella di Lavoro Selezionata e CHIUDI|24", _
             "..|5", _
             "[11§]Explorer di WINDOWS|25"}
        InitializeComponent()
        ' btnWindows is laid over btnRete and takes its place on screen.
        Panel1.Controls.Add(btnWindows)
        btnWindows.Location = btnRete.Location
        btnWindows.BringToFront()
    End Sub
    Private Sub frmCartelle_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        lbIndirizzo.Text = ""
        MyBase.Dispose()
    End Sub
    Public Property PulsanteApertura() As Button
        Get
            Return DelegApre
        End Get
        Set(ByVal value As Button)
            DelegApre = value
            Me.Controls.Add(DelegApre)
            With DelegApre
                .Visible = True
                .Width = FGrid2.Width
                ' The button sits on the bottom edge and FGrid2 ends where it starts, e.g. client
                ' height 400 and button height 30 put both at 370.
                .Location = New Point(FGrid2.Left, Me.ClientSize.Height - .Height)
                FGrid2.Height = .Top - FGrid2.Top
            End With
        End Set
    End Property
    Public WriteOnly Property AssegnaGriglia() As DataGridView
        Set(ByVal value As DataGridView)
            DgV = value
        End Set
    End Property
    Public Property TipoCartella() As String
        Get
            Return tCartella
        End Get
        Set(ByVal value As String)
            tCartella = value
        End Set
    End Property
    ''' <summary>
    ''' Used as frm(label, noLabel) = picture; the getter ignores its arguments.
    ''' </summary>
    Default Public Property PannelloImmagine(ByVal L As Label, Optional ByVal lbNo As Label = Nothing) As PictureBox
        Get
            Return PicLogo
        End Get
        Set(ByVal value As PictureBox)
            PicLogo = value
            lbImmagine = L
            lbNoImmagine = lbNo
        End Set
    End Property
    Public WriteOnly Property VisualizzaLista(ByVal A As String, ByVal B As String) As System.Windows.Forms.DataGridView
        Set(ByVal value As System.Windows.Forms.DataGridView)
            DgV = value
            ' FGrid2 shows only when no grid is given, and only then does it get the click handler
            ' that swaps the preview image.
            FGrid2.Visible = (value Is Nothing)
            ' E.g. "Immagini (*.jpg, *.png)" becomes Flt = {"*.jpg","*.png"}; without "(" Flt
            ' keeps its previous value.
            If B.Contains("(") Then
                B = B.Split("(")(1)
                B = B.Replace(")", "")
                B = B.Replace(" ", "")
                Flt = B.Split(",")
            End If
            If FGrid2.Visible Then : AddHandler FGrid2.CellMouseUp, AddressOf ListaFiles_CellMouseUp : End If
            lstComputer.Items.Clear()
            Dim Drive() As String = IO.Directory.GetLogicalDrives
            lstComputer.Items.AddRange(Drive)
            ' B is the drive root of A, e.g. "D:\" for "D:\Doc" ("/" where paths have no drive).
            B = IO.Directory.GetDirectoryRoot(A)
            GrigliaDir.RowCount = 0
            Dim I As Short = lstComputer.FindStringExact(IO.Directory.GetDirectoryRoot(A))
            Dim D As String = "Il Percorso """ & A & """ che si vuole aprire" & vbCrLf & "è allocato nel disco """ & B & """ che NON "
            With My.Computer.FileSystem
                If I = -1 Then
                    MsgBox(D & "E S I S T E") : A = "C:\" : I = 0
                Else
                    ' Reading the first subfolder probes the drive; a drive that is not ready, or
                    ' has no subfolders, throws, and the view falls back to C:\ and the first
                    ' drive.
                    Try
                        D = .GetDirectories(B)(0)
                    Catch ex As Exception
                        MsgBox(D & "è DISPONIBILE") : A = "C:\" : I = 0
                    End Try
                End If
            End With
10:         lstComputer.SelectedIndex = I : lstComputer_Click(Nothing, Nothing)
            PopolaGrigliaDir(A)
            If value Is Nothing Then Exit Property
            ' A host grid is placed right of GrigliaDir, stretched to the right edge and
            ' bottom-aligned with it.
            Me.Controls.Add(value)
            value.Top = lstComputer.Top
            value.Left = GrigliaDir.Left + GrigliaDir.Width + 1
            value.Width = Me.ClientSize.Width - value.Left
            value.Height = GrigliaDir.Top + GrigliaDir.Height - value.Top
        End Set
    End Property
    Private Sub GrigliaDir_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles GrigliaDir.CellFormatting
        Dim C As Short = e.ColumnIndex
        If C = 1 And e.Value.ToString.ToLower.EndsWith("_cwd24") Then
            e.CellStyle.ForeColor = Color.Blue
            e.CellStyle.BackColor = Color.Yellow
        End If
    End Sub
    Sub GrigliaDir_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles GrigliaDir.CellMouseUp
        With GrigliaDir
            ' PopolaGrigliaDir finds a non-empty grid, so it keeps rows up to the current one and
            ' inserts that folder's children below it.
            Dim T As String = .Item(0, e.RowIndex).Value
            PopolaGrigliaDir(T)
        End With
    End Sub
    ''' <summary>
    ''' With "*" in Ar only Flt changes and the current row's files are relisted; otherwise rows
    ''' below the current one are replaced by Ar's subfolders, or, on an empty grid, one row per
    ''' path segment is added first. Either way row I-1 is the folder whose files are listed at
    ''' label 20.
    ''' </summary>
    Sub PopolaGrigliaDir(ByVal Ar As String)
        Dim Arc As String = ""
        Dim Spz As String = ""
        Dim I As Short
        If Ar.Contains("*") Then
            Flt = Ar.Split(",")
            I = GrigliaDir.CurrentCell.RowIndex + 1
        Else
            Dim A() As String = Ar.Split("\")
            If GrigliaDir.RowCount > 0 Then
                I = GrigliaDir.CurrentCell.RowIndex
                ' Truncating to I+1 rows discards the previous branch below the clicked row, so
                ' only one branch is open at a time.
                GrigliaDir.RowCount = I + 1
                Arc = Ar
                Spz = GrigliaDir.Item(1, I).Value
                ' Children get the current row's indentation plus four, e.g. 8 leading spaces
                ' become 12.
                Spz = Space(Spz.Length - Spz.TrimStart().Length + 4)
                I += 1
            Else
                ' For "C:\Doc\Foto" rows are "C:\" (0 spaces), "C:\Doc\" (4), "C:\Doc\Foto\" (8)
                ' and the loop ends with I = 3; a trailing "\" leaves an empty last segment, so
                ' "D:\" gives one row and I = 1.
                For I = 0 To A.Length - 1
                    Spz = Space(I * 4)
                    If A(I) = "" Then Exit For
                    ' A root that already ends in the separator ("/" where paths have no drive) gets no "\".
                    Arc &= A(I) & If(A(I).EndsWith(Path.DirectorySeparatorChar), "", "\")
                    GrigliaDir.Rows.Add(Arc, Space(I * 4) & A(I))
                Next
                Spz = Space(I * 4)
            End If
10:         If Directory.Exists(Arc) = False Then GoTo 30
            With My.Computer.FileSystem
                ' Reached only when Arc exists; otherwise GoTo 30 skips both the subfolder and the
                ' file listing, and the file grid keeps its old rows.
                For Each Arc In .GetDirectories(Arc, FileIO.SearchOption.SearchTopLevelOnly)
                    ' On a drive root, subfolders that cannot be listed are hidden, as are the
                    ' recycle bins, whose match needs Ar's drive letter in upper case as
                    ' GetLogicalDrives returns it.
                    If Ar.EndsWith(":\") Then
                        Try
                            For Each Sd As String In .GetDirectories(Arc, FileIO.SearchOption.SearchTopLevelOnly)
                            Next
                        Catch ex As Exception
                            Continue For
                        End Try
                        If Arc.ToUpper = Ar & "$RECYCLE.BIN" Then Continue For
                        If Arc.ToUpper = Ar & "RECYCLER" Then Continue For
                    End If
                    ' A dotted folder name is shortened, e.g. "foto.old" shows as "foto", and that
                    ' short name is what CartellaRiservata is compared with.
                    Dim B As String = System.IO.Path.GetFileNameWithoutExtension(Arc)
                    If B <> CartellaRiservata Then GrigliaDir.Rows.Add(Arc, Spz & B)
                Next
            End With
            ' Row I-1 is the folder just opened, made current so DirAttiva and the address refer
            ' to it.
            GrigliaDir.CurrentCell = GrigliaDir.Item(1, I - 1)
        End If
20:     Dim GF As DataGridView = FGrid2, Dir As String = GrigliaDir.Item(0, I - 1).Value
        ' Dir may have been deleted since the grid was built; then the file grid stays empty and
        ' GestioneFile and the address are skipped.
        If DgV IsNot Nothing Then GF = DgV
        GF.RowCount = 0
        If Directory.Exists(Dir) = False Then
            MsgBox("la cartella selezionata" & vbCrLf & Dir & vbCrLf & "è stata eliminata nel corso di questa sessione di lavoro")
            Exit Sub
        End If
        Dim J As Int16 = 0
        Arc = ""
        ' A listed file whose lowercased path equals the shown image becomes the current, selected
        ' row.
        If lbImmagine IsNot Nothing Then Arc = lbImmagine.Text.ToLower
        For Each Dir In My.Computer.FileSystem.GetFiles(Dir, FileIO.SearchOption.SearchTopLevelOnly, Flt)
            GF.Rows.Add(Path.GetFileNameWithoutExtension(Dir), Path.GetExtension(Dir))
            ' Each new row is deselected so only the file matching the shown image ends up
            ' selected.
            GF.Item(0, GF.RowCount - 1).Selected = False
            If Dir.ToLower = Arc Then GF.CurrentCell = GF.Item(0, GF.RowCount - 1) : GF.CurrentCell.Selected = True
            If GestioneFile IsNot Nothing Then GestioneFile.DynamicInvoke(J)
        Next
30:     J = 1
        ' Reached after the listing or through GoTo 30; J = 1 tells GestioneFile the listing is
        ' over.
        If GestioneFile IsNot Nothing Then GestioneFile.DynamicInvoke(J)
        If lbIndirizzo IsNot Nothing Then Arc = GrigliaDir.Item(0, GrigliaDir.CurrentCell.RowIndex).Value
        ' E.g. "C:\Doc\" becomes "C:\Doc", and a drive root "C:\" becomes "C:".
        If Arc.EndsWith("\") Then Arc = Arc.Substring(0, Arc.Length - 1)
        lbIndirizzo.Text = Arc
    End Sub
    Sub btnOrigine_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOrigine.Click
        If lbImmagine Is Nothing Then Exit Sub
        Dim Arc As String = btnOrigine.Text
        ' The caption is a label, a line break, then the original image path; I + 2 skips the CR
        ' LF pair.
        Dim I As Short = Arc.IndexOf(vbCrLf)
        Arc = Arc.Substring(I + 2)
        lbImmagine.Text = Arc
        If File.Exists(Arc) = False Then
            PicLogo.Image = Nothing
            If lbNoImmagine IsNot Nothing Then lbNoImmagine.Visible = True
        Else
            PicLogo.Image = Image.FromFile(Arc)
        End If
        btnOrigine.Visible = False
        ' A bare file name has no folder, so the grid reopens ArcDef.
        If Arc.Contains("\") = False Then
            Arc = ArcDef
        Else
            Arc = Path.GetDirectoryName(Arc)
        End If
        ' The reset grid is rebuilt from its parent chain, and the listing reselects the original
        ' image because lbImmagine now holds its path.
        GrigliaDir.RowCount = 0 : PopolaGrigliaDir(Arc)
        GrigliaDir.Top = btnOrigine.Top
        GrigliaDir.Height = FGrid2.Height - GrigliaDir.Top
        btnOrigine.Visible = False
    End Sub
    Private Sub ListaFiles_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        Dim Arc As String = "" : If lbImmagine IsNot Nothing Then Arc = lbImmagine.Text
        ' The path joins DirAttiva, column 0 (name) and column 1 (extension with its dot).
        Dim GF As DataGridView = FGrid2, I As Int16 = GF.CurrentCell.RowIndex
        If DgV IsNot Nothing Then GF = DgV
        Dim F As String = DirAttiva() + GF.Item(0, I).Value + GF.Item(1, I).Value
        If File.Exists(F) = False Then Exit Sub
        If lbImmagine Is Nothing Then Exit Sub
        ' Picking the original image again hides btnOrigine and gives GrigliaDir its space; any
        ' other image shows the button and pushes GrigliaDir below it.
        If F.ToLower = Arc.ToLower Then
            GrigliaDir.Top = btnOrigine.Top
        Else
            GrigliaDir.Top = btnOrigine.Top + btnOrigine.Height + 1
        End If
        GrigliaDir.Height = FGrid2.Height - GrigliaDir.Top
        btnOrigine.Visible = Not F.ToLower = Arc.ToLower
        lbImmagine.Text = F
        ' The old image is disposed only after PicLogo holds the new one; Image.FromFile keeps a
        ' file open until its image is disposed.
        Dim Precedente As Image = PicLogo.Image
        PicLogo.Image = Image.FromFile(F)
        If Precedente IsNot Nothing Then Precedente.Dispose()
        If lbNoImmagine IsNot Nothing Then lbNoImmagine.Visible = False
        F = btnOrigine.Text
        ' The original path is appended only once, so btnOrigine always returns to the image shown
        ' before the first change.
        If F.Contains(vbCrLf) = False Then
            btnOrigine.Text = F & vbCrLf & Arc
        End If
    End Sub
    Private Sub btnUtente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCondivisi.Click, btnDeskTop.Click, btnDocumenti.Click, btnProgramma.Click, btnUtente.Click, btnWindows.Click, btnRete.Click
        With CType(sender, Button)
            ' Buttons are told apart by Name; btnRete falls to the Else and does nothing.
            Dim G As String = "", A As String = .Name
            If A = btnUtente.Name Then
                G = ArcDef
            ElseIf A = btnDeskTop.Name Then
                G = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
            ElseIf A = btnProgramma.Name Then
                G = Application.StartupPath
            ElseIf A = btnDocumenti.Name Then
                G = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            ElseIf A = btnCondivisi.Name Then
                G = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments)
            ElseIf A = btnWindows.Name Then
                ShellExecute.FinestraDiWindows(lbIndirizzo.Text, Nothing) : Exit Sub
            Else
                Exit Sub
            End If
            ' A system folder the host does not have (CommonDocuments off Windows) opens the user's own folder.
            If G = "" Then G = Environment.GetFolderPath(Environment.SpecialFolder.Personal)
            GrigliaDir.RowCount = 0 : PopolaGrigliaDir(G)
        End With
    End Sub

    Private Sub btnAssegnaUtente_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAssegnaUtente.Click
        ' ArcDef, read by btnUtente, btnOrigine_Click and ClicMenu, becomes the current row's full
        ' path with its trailing "\".
        ArcDef = GrigliaDir.Item(0, GrigliaDir.CurrentCell.RowIndex).Value
    End Sub
    Private Sub lstComputer_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lstComputer.Click
        ' J keeps the index of the last readable drive, so a failed click reverts the selection to
        ' it.
        Static J As Int16 = -1
        Dim I As Int16 = lstComputer.SelectedIndex
        ' A Nothing sender, as from VisualizzaLista, only records the index without reloading.
        If sender Is Nothing Then J = I : Exit Sub
        Dim A As String = lstComputer.Items(I)
        With My.Computer.FileSystem
            Try
                ' The first-subfolder read is a probe: a drive that is not ready or has no
                ' subfolders throws.
                Dim B As String = .GetDirectories(A)(0)
                J = I : GrigliaDir.RowCount = 0 : PopolaGrigliaDir(A)
            Catch ex As Exception
                MsgBox("Dispositivo non disponibile") : lstComputer.SelectedIndex = J
            End Try
        End With
    End Sub
    Function DirAttiva() As String
        Dim D As String = GrigliaDir.Item(0, GrigliaDir.CurrentCell.RowIndex).Value
        ' The trailing "\" lets a file name be appended directly.
        If D.EndsWith("\") = False Then D &= "\"
        Return D
    End Function
    Sub ClicMenu(ByVal T As String)
        ' P is the current folder lowercased and ending in "\", matching the trailing "\" added to
        ' most targets below.
        Dim D As String = "", N As String = "", P As String = DirAttiva.ToLower
        Select Case T
            Case "documenti"
                D = Environment.GetFolderPath(Environment.SpecialFolder.Personal) & "\"
                N = "Documenti"
            Case "documenticondivisi"
                D = Environment.GetFolderPath(Environment.SpecialFolder.CommonDocuments) & "\"
                N = "Documenti Condivisi"
            Case "preferiti"
                D = Environment.GetFolderPath(Environment.SpecialFolder.Favorites) & "\"
                N = "Preferiti"
            Case "desktop"
                D = Environment.GetFolderPath(Environment.SpecialFolder.Desktop) & "\"
            Case "allocazioneprogramma"
                D = Application.StartupPath & "\" : N = "ove è allocato il Programma"
            Case "cartelladilavorodefinitadalpro"
                D = Application.StartupPath & "\Comuni\" : N = "di Lavoro Principale"
            Case "cartelladilavorodefinitadallut"
                D = ArcDef : N = "di Lavoro definita dall'Utente"
                If P.Contains("_ucv\") = False _
                    Then N &= " che, in questo caso, coincide con la Cartella Principale"
            Case Else
                ' Any other key is taken as a path to open.
                D = T
        End Select
        ' The message only informs and the grid is rebuilt anyway; for "desktop" N is empty, so no
        ' folder is named.
        If D.ToLower = P Then MsgBox("Sei già nella Cartella " & N)
        GrigliaDir.RowCount = 0
        PopolaGrigliaDir(D)
    End Sub
End Class
