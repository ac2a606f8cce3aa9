Imports System.IO
Imports System.Reflection
Imports System.Text.RegularExpressions
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Text
Imports System.Drawing.Printing
Imports System.Windows.Forms.VisualStyles
Imports System.Windows.Forms

Module UtilitàVarie

#Region "Varie"

    Friend SaltaEvento As Boolean

    ''' <summary>
    ''' Nasconde i controlli contenuti, tranne txtPanel
    ''' </summary>
    ''' <param name="C">Contenitore dei controlli</param>
    Public Sub NascondeControlli(ByVal C As Windows.Forms.Control)
        Dim O As Windows.Forms.Control
        For Each O In C.Controls
            If O.Name <> "txtPanel" Then O.Visible = False
        Next
    End Sub

    ''' <summary>
    ''' Abilita e Disabilita Oggetti 
    ''' </summary>
    ''' <param name="Cnt">indica il Control da abilitare o disabilitare</param>
    ''' <param name="Flag">Indica se abilitare o disabilitare</param>
    ''' <param name="Frm">Form a qui appartengono gli oggetti da disabilitare oltra all form stesso</param>
    Public Sub AbilitaOggetti(ByVal Cnt As Control, ByVal Flag As Boolean, Optional ByVal Frm As Form = Nothing)
        ' Works on every descendant of Cnt, but not on Cnt itself. When Cnt has no children,
        ' nothing changes.
        Dim LsO As List(Of Control) = FindAllChildren(Cnt)

        If LsO Is Nothing Then Return

        Dim I, X As Short
        For I = 0 To LsO.Count - 1
            If LsO(I) Is Frm Then Continue For
            ' Controls whose containing form is Frm are left untouched. When Frm is Nothing, this
            ' skips controls that are not on any form.
            If LsO(I).FindForm Is Frm Then Continue For

            LsO(I).Enabled = Flag
        Next

    End Sub

    ''' <summary>
    ''' Lista degli oggetti nel form
    ''' </summary>
    ''' <param name="Cnt">Form o Panel da elaborare</param>
    ''' <param name="ListaNomi">Matrice dei nomi da restituire - può essere right o nothing</param>
    ''' <param name="Flag">Stabilisce se disabilitare o abilitare lo stop del Tab</param>
    ''' <param name="El">Elenco gli oggetti come richiesto
    ''' tag -> solo chi contiene nel Tag un numero
    ''' griglie -> solo le griglie
    ''' "" -> tutti</param>
    Public Sub ListaOggetti(ByVal Cnt As Control, Optional ByRef ListaNomi As String() = Nothing, Optional ByVal Flag As Boolean = False, Optional ByVal El As String = "griglie")
        Dim I, J, X As Short
        Dim N As Short

        N = 1 'listanomi NON é nothing
        If ListaNomi Is Nothing Then
            N = 0
        Else
            ' Resets the caller's array. When no name matches, it stays as a single element
            ' holding Nothing.
            ReDim ListaNomi(0)
        End If

        Dim LsO As List(Of Control) = FindAllChildren(Cnt)
        If LsO Is Nothing Then Return

        J = 0
        X = 0
        For I = 0 To LsO.Count - 1
            ' With Flag set, TabStop is cleared on every descendant whatever El is, even when no
            ' names are requested.
            If Flag Then LsO(I).TabStop = False

            Dim N0 As String
            N0 = LsO(I).Name

            If N = 1 And N0 <> "" Then

                Select Case El
                    Case "griglie"
                        If TypeOf LsO(I) Is DataGridView Then
                            ' Only grids whose name starts with "Grd" are listed. The check is
                            ' case-sensitive.
                            If N0.StartsWith("Grd") Then
                                ReDim Preserve ListaNomi(J)
                                ListaNomi(J) = N0
                                J += 1
                            End If
                        End If
                    Case "tag"
                        ' Only numeric tags are listed, and they must be in Short range. The "00"
                        ' padding makes the sort follow the tag, e.g. 3 gives "03txtA", which sorts
                        ' before "12txtB". This holds for tags from 0 to 99 only.
                        If IsNumeric(LsO(I).Tag) Then
                            X = LsO(I).Tag
                            ReDim Preserve ListaNomi(J)
                            ListaNomi(J) = X.ToString("00") & N0
                            J += 1
                        End If
                    Case ""
                        ReDim Preserve ListaNomi(J)
                        ListaNomi(J) = N0
                        J += 1

                End Select
            End If
        Next

        If ListaNomi Is Nothing Then Exit Sub
        Array.Sort(ListaNomi)
        Return
    End Sub

    ''' <summary>
    ''' Ritorna tutti gli oggetti in cascata
    ''' </summary>
    ''' <param name="StartingContainer">Contenitote control da cui partire</param>
    ''' <returns>List(Of Control)</returns>
    Public Function FindAllChildren(ByRef StartingContainer As Control) As List(Of Control)
        ' Depth-first, with each parent added before its children. Returns Nothing, not an empty
        ' list, when there are no children, so callers must check for Nothing.
        Dim MyChildren As New List(Of Control)

        If Not (StartingContainer.HasChildren) Then
            Return Nothing
        Else
            For Each ctl As Control In StartingContainer.Controls
                MyChildren.Add(ctl)
                Dim NomeCtl As String = ctl.Name
                ' HasChildren is tested first, so the recursive call never returns Nothing here.
                If ctl.HasChildren Then MyChildren.AddRange(FindAllChildren(ctl))
            Next
            Return MyChildren
        End If
    End Function

    ''' <summary>
    ''' Imposta il Testo dei tasti OK a seconda della modalità
    ''' </summary>
    ''' <param name="Frm">Form da elaborare</param>
    ''' <param name="Index">indica se in modifica, nuovo o read only</param>
    Public Sub TastiOK(ByVal Frm As Control, ByVal Index As Integer)
        ' Looks only at direct children. The digits of the name pick the rule: "cmdOK1" gives "1",
        ' while "cmdOK12" gives "12" and matches no case.
        Dim N1 As String

        For Each S As Control In Frm.Controls
            N1 = S.Name
            If TypeOf S Is Button Then
                If N1.StartsWith("cmdOK") Then
                    N1 = Regex.Replace(N1.ToString(), "[^\d]", "").ToString().Trim()
                    Select Case N1
                        Case "1"
                            ' Index values other than 0, 1 or 2 leave the text unchanged.
                            If Index = 0 Or Index = 2 Then S.Text = "Chiude"
                            If Index = 1 Then S.Text = "Salva e Chiude"
                        Case "2", "3"
                            S.Enabled = (Index = 1)
                    End Select
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Avvicina La Form al Top dello schermo
    ''' </summary>
    ''' <param name="Frm">Form da adattare</param>
    Public Sub AdattaAlloSchermo(ByVal Frm As Form)
        Dim Al As Short
        Dim PP As Point
        PP = New Point

        ' Moves the form up only when its bottom passes the working-area height. For example, with
        ' Height 600 and Top 500, the bottom is 1100; against 1040 the form gets Top 440.
        Al = Frm.Top + Frm.Height
        PP.X = Frm.Bounds.X
        PP.Y = Frm.Bounds.Y

        Dim LeftC As Integer = My.Computer.Screen.Bounds.Width
        Dim TopC As Integer = My.Computer.Screen.Bounds.Height

        LeftC = My.Computer.Screen.WorkingArea.Width
        TopC = My.Computer.Screen.WorkingArea.Height

        If Al > TopC Then
            Frm.Top = TopC - Frm.Height
        End If

    End Sub

    ''' <summary>
    ''' Delegato e funzione ricorsiva provano da un indirizzo della directory
    ''' </summary>
    ''' <param name="dirName">nome della directory</param>
    Public Delegate Function TraverseDirectoryTree_CBK(ByVal dirName As String) As Boolean

    ''' <summary>
    ''' Visits folders in preorder, calling the callback before descending. Its Boolean result is
    ''' ignored. Exceptions from GetDirectories propagate and end the walk.
    ''' </summary>
    Public Sub TraverseDirectoryTree(ByVal path As String, ByVal callback As TraverseDirectoryTree_CBK)
        Dim subDirs() As String = Directory.GetDirectories(path)
        Dim item As String

        For Each item In subDirs
            callback.Invoke(item)
            TraverseDirectoryTree(item, callback)
        Next
    End Sub

    ''' <summary>
    ''' Rende visibile il Nodo selezionato
    ''' </summary>
    ''' <param name="TrV">Nome dell TreeView da verificare</param>
    ''' <param name="N">Scrive<>"" se viene passato il nome del percorso da selezionare
    ''' Se stringa nulla (""), allora cerca e imposta visibilità su quello attivo</param>
    Public Sub VisualizzaNodo(ByVal TrV As TreeView, Optional ByVal N As String = "")
        Dim S As String

        ' Requires a selected node.
        If TrV.SelectedNode.IsVisible Then Return
        S = TrV.SelectedNode.FullPath.ToLower
        If Not S.EndsWith("\") Then S &= "\"
        ' With N empty, the paths always match, so the selected node is scrolled into view.
        If N = "" Then N = S
        N = N.ToLower
        If Not N.EndsWith("\") Then N &= "\"
        ' Both paths are lowercased, end with one backslash and have doubled backslashes
        ' collapsed, so the comparison ignores case and separators.
        S = Replace(S, "\\", "\")
        N = Replace(N, "\\", "\")

        If S = N Then
            With TrV.SelectedNode
                .EnsureVisible()
            End With
        End If

    End Sub

    ''' <summary>
    ''' Dimensione della stringa con un determinato Font
    ''' </summary>
    ''' <param name="Testo">Stringa da elaborare</param>
    ''' <param name="MioFont">Font della Stringa</param>
    ''' <param name="LarghezzaStringa">Larghezza risultante</param>
    ''' <param name="AltezzaStringa">Altezza risultante</param>
    Public Sub MisuraStringa(ByVal Testo As String, ByVal MioFont As Font,
                             Optional ByRef LarghezzaStringa As Single = 0.0, Optional ByRef AltezzaStringa As Single = 0.0,
                             Optional ByRef Br As Short = 1)


        Dim P As New Panel
        Dim L As New Label

        P.Controls.Add(L)

        ' Br is converted to BorderStyle: 0 is None, 1 is FixedSingle and 2 is Fixed3D. Any border
        ' adds to the measured size.
        L.BorderStyle = Br
        L.AutoSize = True
        L.Font = MioFont
        L.Text = Testo
        ' Both ByRef outputs are always written, from the auto-sized label.
        If Not IsNothing(LarghezzaStringa) Then LarghezzaStringa = L.Width
        If Not IsNothing(AltezzaStringa) Then AltezzaStringa = L.Height
        L.Dispose()
        L = Nothing
        P.Dispose()
        P = Nothing
        GC.Collect()

    End Sub

    ''' <summary>
    ''' Scrive il solo nome dell'Autore
    ''' </summary>
    ''' <param name="A">Testo</param>
    ''' <param name="Pnl">Panel dove veiene scritto il Testo</param>
    ''' <param name="I">Indice iniziale delle coordinate X tenendo conto dell'altezza della tastiera del cell</param>
    Public Sub ScriveAutore(ByVal A As String, ByVal Pnl As Panel, ByVal I As Single)
        Dim g As Graphics = Pnl.CreateGraphics
        Dim M As New StringFormat
        Dim F As Font

        M.Alignment = StringAlignment.Far
        Dim XX As Single = 2
        F = New Font("Consolas", 12, FontStyle.Bold)

        Dim SS As SizeF = g.MeasureString(A, F)
        Dim YY As Single = SS.Height
        Dim S As Single = I - SS.Width
        Dim R As New RectangleF(S, XX + (YY - SS.Height), SS.Width, YY)
        g.DrawString(A, F, Brushes.Red, R, M)

        Dim A1 As String
        A1 = A
        A = "Programma"
        F.Dispose()
        F = New Font("Arial", 8, FontStyle.Regular)
        SS = g.MeasureString(A, F)
        S -= SS.Width
        S += 2
        ' The label sits left of the first line, overlapping it by 2 pixels and raised 3 pixels.
        R = New RectangleF(S, XX + (YY - SS.Height) - 3, SS.Width, YY)
        g.DrawString(A, F, Brushes.Black, R, M)

        ' The second line starts one pixel above the bottom of the first.
        XX = (YY - 1)

        A = "ing. Mario Bianchi"
        F.Dispose()
        F = New Font("Tahoma", 10, FontStyle.Bold)
        SS = g.MeasureString(A, F)
        S = I - SS.Width
        YY = SS.Height
        R = New RectangleF(S, XX + (YY - SS.Height), SS.Width, YY)
        g.DrawString(A, F, Brushes.Black, R, M)

        A = "a cura di:"
        F.Dispose()
        F = New Font("Arial", 8, FontStyle.Regular)
        SS = g.MeasureString(A, F)
        S -= SS.Width
        R = New RectangleF(S, XX + YY - SS.Height - 1, SS.Width, YY)
        g.DrawString(A, F, Brushes.Black, R, M)

        ' The third line starts 2 pixels below the second.
        XX += YY + 2

        A = "Comune (XX) Tel. 0000 000000 - 000 0000000"
        F.Dispose()
        F = New Font("Arial", 8, FontStyle.Regular)
        SS = g.MeasureString(A, F)
        S = I - SS.Width
        YY = SS.Height
        R = New RectangleF(S, XX + (YY - SS.Height), SS.Width, YY)
        g.DrawString(A, F, Brushes.Black, R, M)

        F.Dispose()
        M.Dispose()
        g.Dispose()
    End Sub

    ''' <summary>
    ''' On input, NomeFile is the start folder. It is relative to StartupPath unless its second
    ''' character is ":", so it needs at least two characters. On output it holds the first selected
    ''' file, or "" on cancel.
    ''' </summary>
    Public Sub ApreDialogo(ByRef NomeFile As String)
        Dim PrV As New Panel
        Dim vbOpenFileDialog As New OpenFileDialog

        If NomeFile = "" Then NomeFile = Application.StartupPath
        If NomeFile.Substring(1, 1) <> ":" Then NomeFile = Application.StartupPath & "\" & NomeFile
        vbOpenFileDialog.InitialDirectory = NomeFile
        NomeFile = ""
        vbOpenFileDialog.CheckFileExists = True
        vbOpenFileDialog.Multiselect = True
        vbOpenFileDialog.Title = "Seleziona il Files da Upload To FTP"
        vbOpenFileDialog.Filter = "Tutti i file (*.*) |*.*"
        vbOpenFileDialog.FileName = ""
        vbOpenFileDialog.RestoreDirectory = True

        Dim Sqnz As String = Nothing
        Dim O1 As Object = Nothing

        If vbOpenFileDialog.ShowDialog = Windows.Forms.DialogResult.OK Then
            O1 = vbOpenFileDialog.FileNames
            ' Several files may be selected, but only the first is returned.
            NomeFile = O1(0).ToString()
        End If

        vbOpenFileDialog.Dispose()
    End Sub

#End Region

#Region "Textbox"

    ''' <summary>
    ''' Dimensiona l'Altezza di una TextBox
    ''' </summary>
    ''' <param name="Txt">Textbox da elaborare</param>
    ''' <param name="L">Righe della TextBox, ricalcolate dal contenuto</param>
    Public Sub TextBoxResize(ByRef Txt As TextBox, Optional ByVal L As List(Of String) = Nothing)
        Dim A As Short

        A = Txt.Font.Size
        ' Multiline is set before counting because line breaks depend on it.
        Txt.Multiline = True

        L = GetTextBoxLines(Txt)
        ' The font size is rounded to a Short. For example, size 8.25 gives 8, so 3 lines give
        ' 3*(8+5)+6 = 45. Empty text gives 6.
        Txt.Height = L.Count * (A + 5) + 6

    End Sub

    ''' <summary>
    ''' Restituisce una List(Of String) delle Righe della TextBox
    ''' </summary>
    ''' <param name="TB">Textbox</param>
    ''' <returns>List(Of String)</returns>
    Public Function GetTextBoxLines(ByVal TB As Object) As List(Of String)
        ' TB is late-bound, so any control with TextLength, Text and GetFirstCharIndexFromLine
        ' works. Lines are display lines, including wrapped ones.
        Dim ST As New List(Of String)()
        If TB.TextLength = 0 Then Return ST
        Dim A, B, C As Integer

        A = 0
        B = 0
        C = 0

        While (True)
            A = TB.GetFirstCharIndexFromLine(C)
            B = TB.GetFirstCharIndexFromLine(C + 1)
            ' GetFirstCharIndexFromLine returns -1 past the last line, so the rest of the text
            ' forms the final line.
            If B > -1 Then
                ST.Add(TB.Text.Substring(A, B - A))
            Else
                ST.Add(TB.Text.Substring(A, TB.TextLength - A))
                Exit While
            End If
            C += 1
        End While

        'elimina CrLf
        For I As Integer = 0 To ST.Count - 1
            ST(I) = ST(I).Replace(vbCrLf, "")
        Next
        Return ST
    End Function

    ''' <summary>
    ''' Permette di mettere un record nella Toolbox e elabora informazioni quindi restituisce l'Oggetto opportuno
    ''' </summary>
    ''' <param name="Flag">Flag=0 griglia | Flag=1 ListBox | Flag=2 RichTextBlox | Flag=3 Label</param>
    ''' <param name="C">Quatità di Colonne per la griglia - Default lascia 0</param>
    Public Function OggettoTemporaneo(ByVal Flag As Short, Optional ByVal C As Short = Nothing) As Object
        ' A Flag outside 0 to 3 returns Nothing.
        Dim G As Object = Nothing
        Select Case Flag
            Case 0
                Dim G0 As DataGridView = New DataGridView
                G0.AllowUserToAddRows = False
                ' C defaults to 0, which leaves the column count unchanged.
                If C > 0 Then G0.ColumnCount = C
                G = CType(G0, Object)
                G0 = Nothing
            Case 1
                Dim G1 As ListBox = New ListBox
                G = G1
                G1 = Nothing
            Case 2
                Dim G2 As RichTextBox = New RichTextBox
                G = G2
                G2 = Nothing
            Case 3
                Dim G3 As Label = New Label
                G = G3
                G3 = Nothing
        End Select
        Return G
    End Function

    ''' <summary>
    ''' With Flag, each CrLf becomes two Chr(1). Without Flag, the last character is dropped, each
    ''' doubled quote becomes Chr(1), and each Chr(1) pair becomes CrLf. For example, ab""c" becomes
    ''' ab, Chr(1), c.
    ''' </summary>
    Public Sub ToglieVirgolette(ByRef A As String, Optional ByVal Flag As Boolean = False)
        Dim IJ As Short
        ' An empty string is returned unchanged.
        If A.Length = 0 Then Exit Sub
        If Flag Then
            A = A.Replace(vbCrLf, Chr(1) & Chr(1))
        Else
            A = Mid(A, 1)
            A = A.Substring(0, A.Length - 1)
            While (True)
                IJ = InStr(A, """""")
                If IJ = 0 Then Exit While
                ' Replace converts every occurrence, so the next pass finds none and the loop
                ' ends.
                A = A.Replace("""""", Chr(1))
            End While

            While (True)
                IJ = InStr(A, Chr(1) & Chr(1))
                If IJ = 0 Then Exit Sub
                A = A.Replace(Chr(1) & Chr(1), vbCrLf)
            End While
        End If
    End Sub

#End Region

#Region "Panel"

    Public Class PanelEx
        Inherits Panel

        Public Sub New()

            MyBase.New()
        End Sub


        Protected Overrides Function ScrollToControl(ByVal activeControl As Control) As Point
            '\\ This function overrides the normal behaviour in .Net.  Instead it just returns
            '\\ the preset autoscroll position and the Panel is not scrolled when necessary to
            '\\ accommodate controls receiving the focus which are currently out of the panel area.

            Return MyBase.AutoScrollPosition
        End Function


    End Class

#End Region

    Public Class Customer

        Private custName As String = ""
        ''' <summary>
        ''' The property is read-only, but the list it returns can still be changed by callers.
        ''' </summary>
        Friend custOrders As New ArrayList

        Public Sub New(ByVal customername As String)
            custName = customername
        End Sub

        Public Property CustomerName() As String
            Get
                Return custName
            End Get
            Set(ByVal Value As String)
                custName = Value
            End Set
        End Property

        Public ReadOnly Property CustomerOrders() As ArrayList
            Get
                Return custOrders
            End Get
        End Property
    End Class

    Public Class Order

        Private ordID As String

        Public Sub New(ByVal orderid As String)
            ordID = orderid
        End Sub

        Public Property OrderID() As String
            Get
                Return ordID
            End Get

            Set(ByVal Value As String)
                ordID = Value
            End Set
        End Property
    End Class

End Module
