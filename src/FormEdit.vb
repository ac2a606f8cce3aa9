' Overlays a borderless child form on one DataGridView cell or one Label, lets the user edit its
' text in txtEdit, and writes every accepted change straight back to that cell or label. Each key
' is checked against the format string DatiCella, which is split on ";". Field 0 sets the
' alignment through its leading number, and if it is two characters long the question label is
' shown. Field 1 is "flags/width/help" for the pen panel, field 2 is a "¨"-separated input rule,
' field 3 is the Enter mode and field 4 sets read-only. The host calls CreaFormEdit, then sets
' DefDatiCella for the cell, then calls CellaGrigliaAttiva or VerificaForm, which loads the text
' and places the overlay. After that, KeyDown handles clipboard keys and cell moves, while
' KeyPress passes characters to InputStringa, InputNumerico or InputData, and each change is
' reported to the host through the GestioneCelle codes.
Imports System.Text.RegularExpressions
Public Class FormEdit

#Region "Dichiarazioni interne"
    'Dichiarazioni gestione Form
    Private IStart As Int16 = -1

    ''' <summary>
    ''' Filled from field 3 of DatiCella by CaratteriConsentiti. With 0, Enter sends -32767 to
    ''' GestioneCelle. With 1, Enter is typed as "¶". With 2, Enter adds a line break.
    ''' </summary>
    Private carInvio As Int16
    ''' <summary>
    ''' Width of the attached label minus 2. PosizionaTextBox sets it and TestoLungo passes it to
    ''' AdattaTxtEdit, but only in label mode.
    ''' </summary>
    Private wLabel As Int16    'Larghezza Label

    ''' <summary>
    ''' Set only by CaratteriConsentiti. InputStringa and ControlloClipBoard let a character in when
    ''' it is listed here, even if it fails the letter or digit test for the cell type.
    ''' </summary>
    Private CC As String    'Caratteri controllati
    ''' <summary>
    ''' Characters that are always turned away. KeyPress marks them handled, and InputStringa and
    ''' ControlloClipBoard skip them before any other test.
    ''' </summary>
    Private CnC As String    'Caratteri non Consentiti
    ''' <summary>
    ''' Set by TestoLungo. When True, MetteTxt takes the pen image width plus 5 pixels off the text
    ''' box width in left-aligned cells.
    ''' </summary>
    Private TriangolinoSi As Boolean    'Visibilità parte del Pennello
    Private DomandaSi As Boolean

    ''' <summary>
    ''' Prefix put in front of trimmed text by AggiornaCellaStringa and by the paste path.
    ''' SpazioPrima sets it together with wSp.
    ''' </summary>
    Private Sp As String    'Spazio facoltativo Prima
    ''' <summary>
    ''' Pixel width shown by the Sp prefix. MetteTxt moves the overlay right by this much and takes
    ''' it off the usable cell width.
    ''' </summary>
    Private wSp As Int16   'Larghezza caratteri del facoltativo

    Private NoTxt As Int16

    ''' <summary>
    ''' Pointer position at mouse-down on the title label. lbTitolo_MouseMove uses it to drag the
    ''' form by the same offset.
    ''' </summary>
    Private currentX As Integer
    Private currentY As Integer
    Private isDragging As Boolean = False

    ''' <summary>
    ''' Set by KeyDown on Ctrl+Enter and by ControllaEspressione on Ctrl+X, C and V. The next
    ''' KeyPress is swallowed whatever its character, and the flag is cleared.
    ''' </summary>
    Private Control13 As Boolean    'Se True non gestisce il carattere Chr(13)

    'OldDgv tiene conto della vecchia griglia
    Private OldDgv As Control

    '  DatiCella serve a leggere i dati della Cella 
    Friend DatiCella As String

    'Variabili interne di proprietà
    Private CelleNO As String    'Celle non accessibili
    ''' <summary>
    ''' Rows the cursor skips, written as a comma-framed list such as ",0,4,". Lookups search for
    ''' ",N,", so every entry needs commas on both sides.
    ''' </summary>
    Private RighiNO As String    'Righi non Accessibili
    Private DoubleClic As String
    ''' <summary>
    ''' Column limits taken from CelleDaSaltare. VerificaForm keeps the column between items 0 and 2
    ''' when item 0 is not negative. Navigation and AggiungeInCoda use items 1 and 2, and an item 2
    ''' of -1 means the last column.
    ''' </summary>
    Private ECelle() As Int16     'Estremi di Colonna

    'Variabili interne SET-GET
    Private Delegato1 As [Delegate]
    Private DelegatoGriglia As [Delegate]
    ''' <summary>
    ''' Ordered list of the grids the editor can move between. Up and Down stop at the first and
    ''' last grid when GriglieMultiple is set.
    ''' </summary>
    Private ListaG As New List(Of DataGridView)
    ''' <summary>
    ''' Panel holding the grids. ScrollPannello moves its Top so the edited row stays inside the
    ''' parent's client area.
    ''' </summary>
    Private PnlGriglie As Control
    Private ListaT1 As New List(Of Control)
    Private ListaT2 As New List(Of Control)
    ''' <summary>
    ''' Read-only flag passed through DefDatiCella. It makes TxtEditReadOnly read-only whatever it
    ''' is asked, stops InputStringa, and lets only "copia" through the context menu.
    ''' </summary>
    Private SoloLet As Boolean

    ''' <summary>
    ''' When False, cut and delete first go through ControlloClipBoard, which can cancel them or
    ''' move the caret instead.
    ''' </summary>
    Private CancellaUltimo As Boolean

    ''' <summary>
    ''' When True, moving above the first row or below the last row sends -1 or -2 to GestioneCelle,
    ''' so the host can switch grids.
    ''' </summary>
    Private GriglieMultiple As Boolean

    ''' <summary>
    ''' The label being edited in label mode. It is set only when CreaFormEdit gets a control that
    ''' is not a grid, or when PosizionaTextBox gets a Label.
    ''' </summary>
    Private lbEdit As Label

    ''' <summary>
    ''' Undo history of (text, caret) pairs. TxtEditReadOnly creates a new one, and
    ''' txtEdit_TextChanged adds an entry for each change unless NoAdd is set.
    ''' </summary>
    Private URC As New clsUndoRedo(Of String, Integer)
    ''' <summary>
    ''' Raised around undo, redo and the reformatting of pasted text, so that those changes don't
    ''' add new entries to URC.
    ''' </summary>
    Private NoAdd As Boolean = False
    Private ModCar As Boolean = False
    ''' <summary>
    ''' Current year as a string. It builds DataDefault and fills the year or century of pasted
    ''' dates in ControlloClipBoard.
    ''' </summary>
    Private AnnoCorrente As String = CStr(DateTime.Parse(CStr(Now)).Year)
    Private ColonnaConCelleVariabili As Boolean
    ''' <summary>
    ''' Stored by CreaFormEdit. AggiungeInCoda reads it before adding an empty row after the last
    ''' one.
    ''' </summary>
    Private AggiungeRigo As Boolean
    ''' <summary>
    ''' The grid being edited. Nothing means label mode, and most methods branch on this test.
    ''' </summary>
    Private GrigliaEdit As DataGridView

    ''' <summary>
    ''' Cell shown last. DgV_CellMouseDown saves it before a click moves the current cell, and
    ''' VerificaForm overwrites it once the overlay is placed.
    ''' </summary>
    Friend OldC As Int16 = -1
    Friend OldR As Int16 = -1
    ''' <summary>
    ''' Selection start and length that GotFocus puts back and that VerificaForm applies when it
    ''' loads text. Both are reset to 0 after use and by every KeyDown.
    ''' </summary>
    Friend iSel As Int16
    Friend iLen As Int16
    ''' <summary>
    ''' Template for an empty date cell. InputData replaces its first character with the typed
    ''' digit, so typing 2 gives "21/01/" followed by the current year.
    ''' </summary>
    Friend DataDefault As String = "01/01/" & AnnoCorrente
    ''' <summary>
    ''' If set, this font replaces the cell's inherited font in PosizionaTextBox.
    ''' </summary>
    Friend txtFont As Font = Nothing
    ''' <summary>
    ''' Enabled by any edit that changes the stored value. btnAnnulla follows it.
    ''' </summary>
    Friend btnSalva As Button
    Friend btnAnnulla As Button
    ''' <summary>
    ''' CaratteriSpeciali can set this to 1 during KeyPress to reject the key. While it is 1, cut
    ''' and delete do nothing and copy leaves paste disabled.
    ''' </summary>
    Friend noInput As Int16
    Friend DoppioClicGriglia As [Delegate]
    ''' <summary>
    ''' GestioneCelle receives (column, row) after every move, and negative codes otherwise. -32768
    ''' follows a value change. -32767 follows placing the overlay, and Enter when carInvio is 0.
    ''' -32766 marks a space in a numeric cell. -11 marks Up from row 0. -10, -5 and -6 come from
    ''' lbNoEdit (double click, left and right mouse up), and -5 also after a drop. -4 comes from
    ''' the question label, -1 and -2 from the pen image, -2 also from Down on the last row when
    ''' several grids are set, -100 from copy, and -1000 from the wheel in label mode. Host code
    ''' must tell these apart from real indexes.
    ''' </summary>
    Friend GestioneCelle As [Delegate]
    ''' <summary>
    ''' When set, KeyDown passes the key code to it and does nothing else.
    ''' </summary>
    Friend GestioneFrecce As [Delegate]
    ''' <summary>
    ''' Gets the KeyEventArgs of keys that the earlier KeyDown steps don't handle. It also gets
    ''' Nothing from pen image 4. In label mode it makes the wheel report -1000.
    ''' </summary>
    Friend GestioneControl As [Delegate]
    ''' <summary>
    ''' When set, Up, Down and the wheel scroll the panels through ScrollPannello instead of
    ''' scrolling only the grid.
    ''' </summary>
    Friend ScrollVerticale As VScrollBar
    ''' <summary>
    ''' Called with (KeyEventArgs, KeyPressEventArgs, DatiCella). When set, it takes over KeyDown
    ''' completely, and in KeyPress it can reject a key through noInput.
    ''' </summary>
    Friend CaratteriSpeciali As [Delegate]
#End Region

    ''' <summary>
    ''' The form is sized to zero and parked at Left -32768 until MetteTxt or PosizionaTextBox
    ''' places it. Setting TopLevel to False lets CreaFormEdit add it to another control's Controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        pnlHelp.BorderStyle = BorderStyle.None
        lbHelp.Dock = DockStyle.Fill
        Me.Size = CType(New Point(0, 0), System.Drawing.Size)
        Me.Left = -32768
        TopLevel = False
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        lbQuestion.Dock = DockStyle.Left
    End Sub

#Region "Caret Cursore Lampeggiante"
    Private caretBitmap As Drawing.Bitmap
    ''' <summary>
    ''' GDI handle made from caretBitmap. It is kept so the previous handle can be deleted once a
    ''' new caret has been made.
    ''' </summary>
    Private caretHBitmap As IntPtr = IntPtr.Zero
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As IntPtr) As Boolean
    Private Declare Function CreateCaret Lib "User32" (ByVal hWnd As IntPtr, ByVal hBitmap As IntPtr, ByVal nWidth As Int32, ByVal nHeight As Int32) As Boolean
    Private Declare Function DestroyCaret Lib "User32" () As Int64
    Private Declare Function SetCaretBlinkTime Lib "User32" (ByVal wMSeconds As Int64) As Int64
    Private Declare Function SetCaretPos Lib "User32" (ByVal x As Int64, ByVal y As Int64) As Int64
    Private Declare Function ShowCaret Lib "User32" (ByVal hwnd As IntPtr) As Boolean
    Private Declare Function HideCaret Lib "User32" (ByVal hwnd As Int64) As Int64

    ''' <summary>
    ''' Runs each time txtEdit gets focus. It puts back the saved selection and replaces the system
    ''' caret with a bitmap caret made from a new 1x18 bitmap.
    ''' </summary>
    Private Sub txtEdit_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEdit.GotFocus
        txtEdit.SelectionStart = iSel
        txtEdit.SelectionLength = iLen
        If caretBitmap IsNot Nothing Then caretBitmap.Dispose()
        ' For read-only text the black rectangle is drawn from (0,0) and fills the 1x18 bitmap.
        ' For editable text it starts at (10,10), outside the bitmap, so nothing is drawn on it.
        If txtEdit.ReadOnly Then caretBitmap = CreateCaretBitmap(0, 0) Else caretBitmap = CreateCaretBitmap(10, 10)
        Dim hOld As IntPtr = caretHBitmap
        caretHBitmap = caretBitmap.GetHbitmap
        CreateCaret(txtEdit.Handle, caretHBitmap, 5, 10)
        ' The old handle is deleted only after CreateCaret has taken the new one.
        If hOld <> IntPtr.Zero Then DeleteObject(hOld)
        ShowCaret(txtEdit.Handle)
    End Sub

    ''' <summary>
    ''' Returns a 1x18 bitmap with a black 1x18 rectangle drawn at offset (I, J). Only the part of
    ''' the rectangle that falls inside the bitmap is painted.
    ''' </summary>
    Private Function CreateCaretBitmap(ByVal I As Int16, ByVal J As Int16) As Drawing.Bitmap
        Dim CaretWidth As Int16 = 1
        Dim CaretHeight As Int16 = 18
        Dim bm As Drawing.Bitmap = New Drawing.Bitmap(CaretWidth, CaretHeight)
        Dim G As Graphics = Graphics.FromImage(bm)
        G.FillRectangle(Brushes.Black, I, J, CaretWidth, CaretHeight)
        G.Dispose()
        Return bm
    End Function
#End Region

#Region "Property SET"
    Public WriteOnly Property ControlloDelegato(Optional ByVal B As Boolean = False) As Control
        Set(ByVal value As Control)
        End Set
    End Property

    ''' <summary>
    ''' A write-only property with parameters, used to set several fields in one assignment. The
    ''' value is the grid list, P is the scrolling panel, L1 and L2 are the two control lists, and
    ''' Flag sets GriglieMultiple, True by default.
    ''' </summary>
    Public WriteOnly Property ListaGriglie(ByVal P As Control, Optional ByVal L1 As List(Of Control) = Nothing, Optional ByVal L2 As List(Of Control) = Nothing, Optional ByVal Flag As Boolean = True) As List(Of DataGridView)
        Set(ByVal value As List(Of DataGridView))
            ListaG = value
            PnlGriglie = P
            ListaT1 = L1
            ListaT2 = L2
            GriglieMultiple = Flag
        End Set
    End Property

    ''' <summary>
    ''' Takes "columns;rows". The column list may send a column elsewhere: ",3,-5,;,0," makes column
    ''' 3 go to column 5 and skips row 0. E is kept as the ECelle column limits.
    ''' </summary>
    Public WriteOnly Property CelleDaSaltare(ByVal E() As Int16) As String
        Set(ByVal value As String)
            Dim WD As String() = value.Split(";")
            ' Makes sure there are two parts, so a value with no ";" still gives RighiNO, which
            ' the next lines turn into an empty string.
            ReDim Preserve WD(1)
            CelleNO = WD(0)
            RighiNO = WD(1)
            ECelle = E
            If CelleNO Is Nothing Then CelleNO = ""
            If RighiNO Is Nothing Then RighiNO = ""
        End Set
    End Property

    ''' <summary>
    ''' S is the text put before every stored string, and the value is the pixel width MetteTxt
    ''' leaves for it.
    ''' </summary>
    Public WriteOnly Property SpazioPrima(ByVal S As String) As Int16
        Set(ByVal value As Int16)
            wSp = value
            Sp = S
        End Set
    End Property

    ''' <summary>
    ''' Must be set for each cell before VerificaForm runs. It refreshes the pen panel through
    ''' TestoLungo, and CC, CnC and carInvio through CaratteriConsentiti. The dummy ByRef locals
    ''' only receive results that are not needed here. A Nothing value leaves everything unchanged.
    ''' </summary>
    Public WriteOnly Property DefDatiCella(Optional ByVal B As Boolean = False) As String
        Set(ByVal value As String)
            If value Is Nothing Then Exit Property
            DatiCella = value
            SoloLet = B
            TestoLungo()

            Dim C1 As Int16 = 0
            Dim C2 As String = ""
            Dim C3 As String = ""
            Dim C4 As String = ""

            CaratteriConsentiti(C1, C2, C3, C4)
        End Set
    End Property

    ''' <summary>
    ''' Both indexes default to -1, which becomes 0, so TestoEdit(-1, -1) = s puts the caret at the
    ''' start. Callers that want it elsewhere set SelectionStart afterwards.
    ''' </summary>
    Public WriteOnly Property TestoEdit(Optional ByVal I As Int16 = -1, Optional ByVal J As Int16 = -1) As String
        Set(ByVal value As String)
            Dim S As String = value
            If S Is Nothing Then S = ""
            If I = -1 Then I = 0
            If J = -1 Then J = 0
            txtEdit.Text = S
            txtEdit.SelectionStart = I
            txtEdit.SelectionLength = J
        End Set
    End Property
#End Region

#Region "Selezione caratteri consentiti"
    ''' <summary>
    ''' Builds CC, CnC and carInvio from fields 2 and 3 of DatiCella and also returns them through
    ''' the ByRef arguments. Field 2 must have at least three "¨" parts, and the branch for "l" or
    ''' "n" cells also reads parts 3 and 5.
    ''' </summary>
    Public Sub CaratteriConsentiti(Optional ByRef A1 As Int16 = Nothing, Optional ByRef A2 As String = "", Optional ByRef A3 As String = "", Optional ByRef A4 As String = "")
        Dim WD1 As String() = DatiCella.Split(";")
        Dim WD As String() = WD1(2).Split("¨")
        carInvio = 0
        ' Field 3 is optional; when it is missing, carInvio stays 0.
        If WD1.Length > 3 Then carInvio = Val(WD1(3))

        'Se contiene "l" (Lettere) e/o "n" (numeri)
        If WD(0).Contains("l") Or WD(0).Contains("n") Then
            ' In letter or digit cells, part 3 lists the extra characters allowed and part 5 lists
            ' those refused.
            CC = WD(3)
            CnC = WD(5)  'Non consentiti
        Else
            CC = ""
            CnC = "☺☻♥♦♣♠•◘○◙♂♀♪♫☼►◄↕‼▬↨↑↓☻←∟↔▲▼⌂"  'Prime lettere del codice ASCII
            ' Val reads the leading number of the whole field. Numeric cells such as "10¨..." skip
            ' this block and keep an empty CC plus the default refused set.
            If Val(WD1(2)) = 0 Then
                'Caratteri Consentiti
                If WD.Length > 3 Then CC = WD(3)

                'aggiunge in coda i caratteri non consentiti
                If WD.Length > 4 Then CnC += WD(4)
                ' Any part 2 other than "0" adds every printable ASCII character from 32 to 126.
                ' Options 1 to 3 then add national letters: option 1 moves some of them to the
                ' refused list, while options 2 and 3 accept them.
                If WD.Length > 2 Then
                    If WD(2) <> "0" Then
                        For I As Int16 = 32 To 126
                            CC &= Chr(I)
                        Next
                    End If

                    If WD(2) = "1" Then
                        CC &= "àèéìòù€"
                        CnC &= "¨Çü£ç°§#"
                    End If
                    If WD(2) = "2" Then CC &= "àèéìòù€Çü£ç°§#"

                    'WD(2)="3" aggiunge caratteri latini+simboli restituiti anche in A4
                    If WD(2) = "3" Then
                        ' Option 3 also returns this extra set, followed by cSmS, through A4 so
                        ' the caller can show it.
                        A4 = "âêÉûø£€Øª½¼«»ÈµÞÛ Ù±¾·³²" & cSmS
                        CC &= "àèéìòùÇü£€ç°§#" & A4
                    End If
                End If
            End If
        End If

        ' The ByRef copies let callers read the results. DefDatiCella throws them away.
        A1 = carInvio
        A2 = CC
        A3 = CnC
    End Sub
#End Region

#Region "DataGridView"
    ''' <summary>
    ''' Attaches the editor to G. The form is added to G's parent, so G.Left and G.Top can be used
    ''' directly as offsets. A Nothing G only clears GrigliaEdit. A control that is not a grid is
    ''' put in lbEdit, so it must be a Label, and the editor is shown over it at once.
    ''' </summary>
    Public Sub CreaFormEdit(Optional ByVal G As Control = Nothing, Optional ByVal CCV As Boolean = False, Optional ByVal AR As Boolean = False, Optional ByVal CellaMouseUp As Boolean = True)
        If G Is Nothing Then GrigliaEdit = Nothing : Exit Sub
        G.Parent.Controls.Add(Me)
        GrigliaEdit = Nothing
        lbEdit = Nothing
        AggiungeRigo = False

        If TryCast(G, DataGridView) Is Nothing Then
            lbEdit = G
            Visible = True
            BringToFront()
            PosizionaTextBox(lbEdit, 0)
            Exit Sub
        End If

        GrigliaEdit = G
        ColonnaConCelleVariabili = CCV
        AggiungeRigo = AR
        ' Only grid cells get the context menu here.
        txtEdit.ContextMenuStrip = ContextMenuStrip1

        If GrigliaEdit Is Nothing Then Exit Sub
        AddHandler GrigliaEdit.CellMouseDown, AddressOf DgV_CellMouseDown
        AddHandler GrigliaEdit.Scroll, AddressOf DgV_Scroll
        AddHandler GrigliaEdit.SizeChanged, AddressOf DgV_SizeChanged
        ' With CellaMouseUp False, clicks are not followed, and the host must call
        ' CellaGrigliaAttiva itself.
        If CellaMouseUp Then AddHandler GrigliaEdit.CellMouseUp, AddressOf DgV_CellMouseUp
    End Sub
#End Region

#Region "TestoLungo"
    ''' <summary>
    ''' Reads field 1 of DatiCella, "AB/width/help". A of 1 turns on the pen panel. B is the pen
    ''' image index, and a B of 2 gives txtEdit a vertical scroll bar and hides the pen image. For
    ''' example "10//" shows image 0 with no help text, so the panel shrinks to the image's width.
    ''' </summary>
    Public Sub TestoLungo(Optional ByVal S As String = "")
        Dim Tp As String = DatiCella.Split(";")(0)
        ' The question label appears only when field 0 is exactly two characters long.
        lbQuestion.Visible = (Tp.Length = 2)

        Dim ss As String() = DatiCella.Split(";")(1).Split("/")
        lbHelp.Text = ""
        ' Makes sure there are three parts, so a field 1 without slashes still gives an empty
        ' width and help text.
        ReDim Preserve ss(2)
        'ss(0): Carattere 0 = 0-nessun Pennello; 1-attiva il pennello
        '       Carattere 1 = indice immagine del triangolino; 2-presenta la ScrollBar verticale
        Dim Num1 As Int16 = Val(ss(0).Substring(0, 1))
        Dim Num2 As Int16 = 0
        Dim Num3 As Int16 = 0

        'ss(1) è la larghezza del testo
        Dim Num4 As String = ss(1)

        'ss(2) è il testo nel pennello

        If ss(0).Length > 1 Then Num2 = Val(ss(0).Substring(1, 1))

        txtEdit.ScrollBars = ScrollBars.None
        ' With scroll bar mode, image index -1 and the cleared enable flag hide the pen image. The
        ' vertical scroll bar then makes KeyDown and KeyPress treat the cell as multi-line.
        If Num2 = 2 Then
            Num2 = -1
            Num1 = 0
            txtEdit.ScrollBars = ScrollBars.Vertical
        End If

        txtTriangolino.ImageIndex = Num2
        TriangolinoSi = (Num1 = 1)      ' Num1 è 0 o 1 (0 non attiva il triangolino che contiene il Pennello)
        pnlHelp.Visible = TriangolinoSi
        txtTriangolino.Visible = TriangolinoSi
        lbHelp.Text = ss(2)
        lbHelp.Visible = (ss(2) <> "")

        ' Help text shows the panel even when TriangolinoSi is False. Without help text, the panel
        ' is narrowed to the image.
        If ss(2) = "" Then pnlHelp.Width = txtTriangolino.Width Else pnlHelp.Visible = True

        ' In label mode the size is set now from wLabel. Grid cells are sized later in MetteTxt.
        If GrigliaEdit Is Nothing Then AdattaTxtEdit(New String() {ss(1), ss(2)}, wLabel)
    End Sub
#End Region

#Region "Gestione Click-Mouse DataGrid"
    ''' <summary>
    ''' Runs before the grid moves its current cell on a click. It saves the cell being left and
    ''' hides the overlay, and setting Enabled re-arms DgV_CellMouseUp.
    ''' </summary>
    Private Sub DgV_CellMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If GrigliaEdit Is Nothing Then Exit Sub
        If GrigliaEdit.CurrentCell Is Nothing Then Exit Sub

        OldC = GrigliaEdit.CurrentCell.ColumnIndex
        OldR = GrigliaEdit.CurrentCell.RowIndex
        Visible = False
        Enabled = True
    End Sub

    Private Sub DgV_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs)
        If Enabled = False Then Exit Sub
        Dim C As Int16 = e.ColumnIndex
        Dim R As Int16 = e.RowIndex

        ' A click on a row or column header gives -1 and is ignored.
        If C = -1 Or R = -1 Then Exit Sub

        ' With single selection the row is taken from CurrentCell, which the grid has already
        ' moved by the time this runs.
        If GrigliaEdit.MultiSelect = False Then R = GrigliaEdit.CurrentCell.RowIndex

        ' The host is told first, then the current cell is read again, so the host may change it
        ' inside GestioneCelle and the overlay follows the new cell.
        GestioneCelle.DynamicInvoke(C, R)

        C = GrigliaEdit.CurrentCell.ColumnIndex
        R = GrigliaEdit.CurrentCell.RowIndex
        VerificaForm(C, R)
    End Sub

    ''' <summary>
    ''' Entry point for placing the editor from code. In label mode it skips the host call and the
    ''' Enabled test.
    ''' </summary>
    Public Sub CellaGrigliaAttiva(Optional ByVal C As Int16 = 0, Optional ByVal R As Int16 = 0)
        If GrigliaEdit Is Nothing Then
            VerificaForm(C, R)
        Else
            If Enabled = False Then Exit Sub
            If C = -1 Or R = -1 Then Exit Sub
            GestioneCelle.DynamicInvoke(C, R)
            VerificaForm(C, R)
        End If
    End Sub

    ''' <summary>
    ''' Loads the current cell into txtEdit and shows the overlay. It keeps the column inside
    ''' ECelle, skips rows listed in RighiNO, follows column redirects in CelleNO, applies read-only
    ''' from field 4 and finally sends -32767. On that path C is ByRef, so the caller's variable
    ''' ends as -32767.
    ''' </summary>
    Public Sub VerificaForm(ByRef C As Int16, ByVal R As Int16)
        Visible = False
        Dim Ck As Int16 = C
        Dim CtrlO As String = ""
        If GrigliaEdit Is Nothing Then
            CtrlO = lbEdit.Text
        Else
            If DatiCella = "" Then Exit Sub
            While True
                'Controllo Estremi di colonna
                If Not ECelle Is Nothing Then
                    ' Used only when ECelle(0) is not negative. For example ECelle (2, 2, 6) turns
                    ' column 8 into 6 and column 0 into 2.
                    If ECelle(0) > -1 Then
                        If C < ECelle(0) Then C = ECelle(0)
                        If C > ECelle(2) Then C = ECelle(2)
                    End If
                End If

                'Controllo la cella immagine
                If TypeOf GrigliaEdit.Columns(C) Is DataGridViewImageColumn Then GoTo Mostra

                'Verifica dei Righi non accessibili
                CtrlO = "," & R.ToString & ","
                Dim I As Int16 = RighiNO.IndexOf(CtrlO)

                ' If the row is not listed, the loop ends. Otherwise the row walks down to the end
                ' and then back up to the first row not listed.
                If I = -1 Then Exit While

                I = 1
                While True
                    R += I
                    ' Worked case: with RighiNO ",2,3," and four rows, starting at 2 gives 3, then
                    ' 4, which is past the end so it becomes 3 going back, then 2, then 1. Row 1
                    ' is used.
                    If R > (GrigliaEdit.RowCount - 1) Then I = -1 : R += I
                    If RighiNO.Contains("," & R.ToString & ",") = False Then Exit While
                End While

                txtEdit.Text = ""
                ' The host hears about the new row before the outer loop checks it again, and the
                ' column goes back to the value passed in.
                GestioneCelle.DynamicInvoke(C, R)
                C = Ck
            End While

            If CelleNO Is Nothing Then GoTo errore_trovato

            CtrlO = "," & C.ToString & ","
            Dim S As Int16 = CelleNO.IndexOf(CtrlO)
            If S = -1 Then GoTo errore_trovato

            ' The text after ",C," is read up to the next comma. Only a value starting with "-"
            ' counts as a redirect, so ",3,-5," makes C become 5.
            CtrlO = CelleNO.Substring(S + CtrlO.Length)
            CtrlO = CtrlO.Split(",")(0)
            If CtrlO.StartsWith("-") = False Then GoTo errore_trovato

            C = Val(CtrlO.Substring(1))
errore_trovato:
            ' The grid's current cell moves only when clamping or a redirect changed the column.
            If C <> Ck Then GrigliaEdit.CurrentCell = GrigliaEdit.Item(C, R)

            CtrlO = GrigliaEdit.CurrentCell.Value
            If CtrlO Is Nothing Then
                CtrlO = ""
            Else
                CtrlO = CtrlO.Trim
                ' Long cell text is cut to its first 1000 characters before being shown.
                If CtrlO.Length > 1000 Then CtrlO = CtrlO.Substring(0, 1000)
            End If
        End If

        Dim WD As String() = DatiCella.Split(";")
        ReDim Preserve WD(4)
        ' Applies the selection saved in iSel and iLen. ReDim above makes sure field 4 exists, so
        ' the read-only test reads an empty string when it is missing.
        TestoEdit(iSel, iLen) = CtrlO

        ' Must come after the text is loaded, because TxtEditReadOnly starts a new undo history
        ' from txtEdit's current text.
        TxtEditReadOnly(Val(WD(4)) > 0)

' Image columns jump here, so txtEdit keeps the text and read-only state of the previous cell.
Mostra:
        MetteTxt(C, R)
        txtEdit.Focus()
        iSel = 0
        iLen = 0

        OldC = C
        OldR = R
        OldDgv = GrigliaEdit
        ' -32767 tells the host that the overlay has been placed on (C, R).
        C = -32767

        If GestioneCelle Is Nothing = False Then GestioneCelle.DynamicInvoke(C, R)
    End Sub

    ''' <summary>
    ''' Sizes and places the overlay over cell (C, R) and shows it if the form is enabled. DoEvents
    ''' lets pending layout and scrolling finish, so the display rectangle read below is current.
    ''' </summary>
    Private Sub MetteTxt(ByVal C As Int16, ByVal R As Int16)
        Application.DoEvents()
        If Not GrigliaEdit Is Nothing Then
            If DatiCella = "" Then Exit Sub
            ' A pnlHelp.Top of -32768 is a marker that also stops frmEdit_Paint. Here it leaves
            ' the overlay where it is.
            If pnlHelp.Top = -32768 Then Exit Sub
            If TypeOf GrigliaEdit.Columns(C) Is DataGridViewImageColumn Then Exit Sub

            ' Val reads the leading number of field 0. 0 docks txtEdit to the left and fills the
            ' cell; 1, 2 and 3 are passed to AdattaTxtEdit as left, centre and right alignment.
            Dim Allinea As Int16 = Val(DatiCella)
            If Allinea = 0 Then txtEdit.Dock = DockStyle.Left Else txtEdit.Dock = DockStyle.None

            GrigliaEdit.CurrentCell = GrigliaEdit.Item(C, R)
            Dim WD As String() = DatiCella.Split(";")(1).Split("/")
            ReDim Preserve WD(2)

            ' Worked case: a column 100 wide with divider 1 and wSp 4 gives a text width of 93.
            ' The overlay's X is the cell's X plus the grid's Left plus 1 plus 4.
            Dim wCella As Int16 = GrigliaEdit.Columns(C).Width - GrigliaEdit.Columns(C).DividerWidth - wSp - 2
            If GrigliaEdit Is Nothing Then Stop
            Dim X As Int16 = GrigliaEdit.GetCellDisplayRectangle(C, R, True).X + GrigliaEdit.Left + 1 + wSp
            If DatiCella.Split(";")(0).Length = 2 Then
                ' The question label sits to the left of the cell, so the form starts that much
                ' further left and is that much wider.
                X -= lbQuestion.Width
                wCella += lbQuestion.Width
            End If

            Location = New Point(X, GrigliaEdit.GetCellDisplayRectangle(C, R, True).Y + GrigliaEdit.Top + 1)
            ' The height leaves out the row divider and 2 pixels, so the grid's own cell border
            ' stays visible.
            Me.Height = GrigliaEdit.Rows(R).Height - GrigliaEdit.Rows(R).DividerHeight - 2
            PosizionaTextBox(GrigliaEdit.CurrentCell, Me.Height)
            pnlHelp.Height += 2
            txtEdit.WordWrap = True

            If Allinea <> 0 Then
                AdattaTxtEdit(New String() {WD(1), WD(2)}, wCella)
            Else
                Me.Width = wCella
                If TriangolinoSi Then wCella = wCella - txtTriangolino.Width - 5
                txtEdit.Width = wCella
                txtEdit.TextAlign = HorizontalAlignment.Left
            End If
        End If

        ' A disabled form is still sized and placed but stays hidden.
        If Me.Enabled Then
            BackColor = txtEdit.BackColor
            Me.Visible = True
            Me.BringToFront()
            txtEdit.Focus()
        End If
    End Sub

    ''' <summary>
    ''' E is (width, help text) from field 1, and wCella is the space available. Width 0 gives
    ''' txtEdit the whole form. With help text, pnlHelp takes what the text width leaves. Without
    ''' it, the form is the question label plus the width plus the panel.
    ''' </summary>
    Private Sub AdattaTxtEdit(ByVal E() As String, ByVal wCella As Int16)
        Dim wQ As Int16 = 0
        Dim wT As Int16 = 0
        If DatiCella.Split(";")(0).Length = 2 Then wQ = lbQuestion.Width
        txtEdit.Left = wQ + 1
        If Val(E(0)) = 0 Then E(1) = ""
        If Val(E(0)) = 0 Then
            Me.Width = wCella
            txtEdit.Width = Me.Width
        Else
            If lbHelp.Text <> "" Then
                If txtTriangolino.Visible Then wT = txtTriangolino.Width
                Me.Width = wCella
                ' Worked case: wCella 200, width 120, no question label and a visible 16-pixel pen
                ' image give a panel 96 wide, so txtEdit ends up 200 - 96 - 2 = 102 wide.
                pnlHelp.Width = wCella - Val(E(0)) - wQ + wT
            Else
                Me.Width = wQ + Val(E(0)) + pnlHelp.Width
            End If
        End If

        txtEdit.WordWrap = False
        ' Other leading numbers leave the current alignment as it is.
        wT = Val(DatiCella)
        If wT = 1 Then txtEdit.TextAlign = HorizontalAlignment.Left
        If wT = 2 Then txtEdit.TextAlign = HorizontalAlignment.Center
        If wT = 3 Then txtEdit.TextAlign = HorizontalAlignment.Right
        If pnlHelp.Visible Then wQ += pnlHelp.Width
        txtEdit.Width = Me.Width - wQ - 2
    End Sub

    ''' <summary>
    ''' Sets read-only or editable, with the matching colour and cursor, and restarts the undo
    ''' history from the current text. SoloLet forces read-only. A colour left as Nothing becomes
    ''' cyan, and editable text is always yellow.
    ''' </summary>
    Public Sub TxtEditReadOnly(Optional ByVal Flag As Boolean = True, Optional ByVal Cl As Color = Nothing)
        If SoloLet Then Flag = True
        If Cl = Nothing Then Cl = Color.Cyan
        txtEdit.ReadOnly = Flag
        If Flag Then
            txtEdit.BackColor = Cl
            txtEdit.Cursor = Cursors.Arrow
        Else
            txtEdit.BackColor = Color.Yellow
            txtEdit.Cursor = Cursors.IBeam
        End If
        AnnullaToolStripMenuItem.Enabled = False
        RipristinaToolStripMenuItem.Enabled = False
        ' Paste is offered only when the clipboard holds text and the field can be edited.
        IncollaToolStripMenuItem.Enabled = Clipboard.GetText <> "" And Not Flag
        URC = New clsUndoRedo(Of String, Integer)
        URC.AddItem(txtEdit.Text, txtEdit.SelectionStart)
    End Sub

    Public Sub ScrollPagina(ByVal G As DataGridView, ByVal K As Int16, ByVal R As Int16)
        Dim I As Int16
        Dim N As Int16 = 0
        ' The count runs for PageUp and PageDown, and for other keys only when row R is off
        ' screen.
        If Not G.Rows(R).Displayed And Not K = 33 And Not K = 34 Or K = 33 Or K = 34 Then
            For I = G.FirstDisplayedScrollingRowIndex To G.RowCount - 1
                If G.Rows(I).Displayed = False Then Exit For
                N += 1
            Next
        End If

        Select Case K
            Case 33
                ' Worked case: with row 20 at the top and 15 rows shown, PageUp puts row 5 at the
                ' top. It stops at 0.
                N = G.FirstDisplayedScrollingRowIndex - N
                If N < 0 Then N = 0
                G.FirstDisplayedScrollingRowIndex = N
            Case 34
                If I > G.RowCount - 1 Then I = G.RowCount - 1
                G.FirstDisplayedScrollingRowIndex = I
            Case Else
                Try
                    ' An index past the end raises an exception, which is caught and ignored,
                    ' leaving the scroll as it was.
                    If G.Rows(R).Displayed = False Then G.FirstDisplayedScrollingRowIndex = R + N
                Catch ex As Exception
                End Try
        End Select
    End Sub

    ''' <summary>
    ''' Works out a scroll position for panel P with scroll bar V without moving anything. When K
    ''' comes back negated, the caller should scroll to Y; when K is unchanged, no scroll is needed.
    ''' For example PageUp with P.Top -300 and LargeChange 200 gives Y = 100.
    ''' </summary>
    Public Sub ScrollPagina(ByVal P As Panel, ByVal V As VScrollBar, ByRef K As Int16, ByRef Y As Int16)
        Select Case K
            Case 33
                Y = Math.Abs(P.Top) - V.LargeChange
                If Y < 0 Then Exit Sub
                K = -K
            Case 34
                Y = Math.Abs(P.Top) + V.LargeChange
                ' PageDown stops at Maximum minus LargeChange, so the last page stays full.
                If Y > V.Maximum - V.LargeChange Then Y = V.Maximum - V.LargeChange
                If Y < 0 Then Exit Sub
                K = -K
            Case Else
                Y = Me.Top
                If Math.Abs(P.Top) > Y Then
                    K = -K
                ElseIf Y + P.Top + Me.Height > V.LargeChange Then
                    ' Worked case: Me.Top 500, P.Top -100, height 20 and LargeChange 300 give 420,
                    ' which is over 300, so Y = 500 - 100 - 300 + 20 = 120.
                    Y = Y - Math.Abs(P.Top) - V.LargeChange + Me.Height
                    K = -K
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Turns a click on the pen image into a host call: image 0 sends (-1, -1) and image 1 sends
    ''' (-2, -2). Image 4 goes to GestioneControl when it is set. Any other image sends (0, 0).
    ''' </summary>
    Private Sub txtTriangolino_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtTriangolino.Click
        Dim Img As Int16 = txtTriangolino.ImageIndex
        Dim C As Int16 = 0
        Dim R As Int16 = 0
        Select Case Img
            Case 0
                C = -1
                R = -1
            Case 1
                C = -2
                R = -2
            Case 4
                Dim Ke As KeyEventArgs = Nothing
                If Not GestioneControl Is Nothing Then
                    GestioneControl.DynamicInvoke(Ke)
                    Exit Sub
                End If
        End Select
        Try
            GestioneCelle.DynamicInvoke(C, R)
        Catch ex As Exception
            ' Any error from the call, including a GestioneCelle that is Nothing, is shown as a
            ' message and not passed on.
            MsgBox("Operazione non consentita in questo contesto")
        End Try
    End Sub
#End Region

#Region "Input Stringa"
    ''' <summary>
    ''' Handles a typed character. Date cells go to InputData and numeric cells to InputNumerico,
    ''' which is followed by a -32768 notice. Every other cell is filtered here, and the accepted
    ''' character is inserted at the caret and saved to the cell. Field 2 needs at least four "¨"
    ''' parts.
    ''' </summary>
    Public Sub InputStringa(ByVal e As KeyPressEventArgs)
        If SoloLet Or txtEdit.ReadOnly Then Exit Sub
        Dim WO() As String = DatiCella.Split(";")(2).Split("¨")
        If WO(3) = "DATA" Then
            InputData(e)
            Exit Sub
        End If

        If Val(WO(0)) <> 0 Then
            Dim Vecchio As String = ""
            ' The old value is read before InputNumerico writes to the cell, so the save button
            ' lights only when the number really changed.
            If Not GrigliaEdit Is Nothing Then Vecchio = GrigliaEdit.CurrentCell.Value Else Vecchio = lbEdit.Text
            InputNumerico(DatiCella.Split(";")(2), e, "")
            If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(Short.MinValue, Short.MinValue)
            If Not GrigliaEdit Is Nothing Then
                If Not btnSalva Is Nothing AndAlso GrigliaEdit.CurrentCell.Value <> Vecchio Then btnSalva.Enabled = True
                If Not btnSalva Is Nothing AndAlso Not btnAnnulla Is Nothing Then btnAnnulla.Enabled = btnSalva.Enabled
            Else
                If Not btnSalva Is Nothing AndAlso lbEdit.Text <> Vecchio Then btnSalva.Enabled = True
                If Not btnAnnulla Is Nothing Then btnAnnulla.Enabled = btnSalva.Enabled
            End If
            AggiungeInCoda()
        Else
            ' A length part starting with "0" turns off typing in a text cell.
            If WO(1).StartsWith("0") Then Exit Sub
            Dim K As String = ""
            Dim Ins As Int16 = txtEdit.SelectionStart
            Dim Agg As String = ""
            K = e.KeyChar
            ' "¶" is kept as the line marker and cannot be typed directly.
            If K = "¶" Then Exit Sub
            If Asc(K) = 13 And carInvio = 1 Then K = "¶"
            If Asc(K) = 13 And carInvio = 2 Then e.Handled = True
            If WO(3) = "DATA" And Not IsNumeric(K) Then K = "/"
            ' Typing over a selection first deletes it and saves the shorter text. The " "
            ' argument keeps AggiornaCellaStringa out of its Enter branch.
            If CC <> " " AndAlso txtEdit.SelectionLength > 0 Then txtEdit.SelectedText = "" : AggiornaCellaStringa(WO(3), " ")
            Ins = txtEdit.SelectionStart
            Dim Pos As Int16 = Ins
            Dim SS As String = txtEdit.Text

            ' Expression cells accept part 3 plus digits, after a space is dropped, "," becomes
            ' ".", "*" becomes "x" and ":" becomes "/". Typing "*" is kept only if "x" is listed.
            If WO(0) = "E" Then
                Dim Validi As String = DatiCella.Split(";")(2).Split("¨")(3) & "0123456789"
                K = K.ToLower
                If K = " " Then
                    K = ""
                ElseIf K = "," Then
                    K = "."
                ElseIf K = "*" Then
                    K = "x"
                ElseIf K = ":" Then
                    K = "/"
                End If
                If K = "" Or Not Validi.Contains(K) Then Exit Sub
            End If

            ' With "w" the limit is in pixels, not characters. Label1 measures the text plus the
            ' key plus a "0", and a key that makes it wider than txtEdit is dropped.
            If WO(1) = "w" Then
                Label1.Font = txtEdit.Font
                Label1.Text = SS & K & "0"
                If Label1.Width > txtEdit.Width Then GoTo Invio
            End If

            ' A numeric part 1 is the maximum length, so with "20" a 20-character text accepts
            ' nothing more. Val("w") is 0, and the "w" test keeps that case out of the length
            ' check.
            If Not (SS.Length >= Val(WO(1)) And WO(1) <> "w") Then
                ' From here, "n" lets digits in and "l" lets letters in. CC adds allowed
                ' characters and CnC takes characters away. A cell with neither letter accepts
                ' only what CC lists.
                If CnC.Contains(K) Then GoTo Invio
                If WO(0) = "n" And Not Char.IsDigit(CChar(K)) And Not CC.Contains(K) Then GoTo Invio
                If WO(0).Contains("n") And Not WO(0).Contains("l") Then
                    If Not Char.IsDigit(CChar(K)) And Not CC.Contains(K) Then GoTo Invio
                    If Char.IsDigit(CChar(K)) And CnC.Contains(K) Then GoTo Invio
                End If
                If WO(0).Contains("l") And Not WO(0).Contains("n") Then
                    If Not Char.IsLetter(CChar(K)) And Not CC.Contains(K) Then GoTo Invio
                    If Char.IsLetter(CChar(K)) And CnC.Contains(K) Then GoTo Invio
                End If
                If WO(0).Contains("n") And WO(0).Contains("l") Then
                    If Not Char.IsDigit(CChar(K)) And Not Char.IsLetter(CChar(K)) And Not CC.Contains(K) Then GoTo Invio
                    If (Char.IsDigit(CChar(K)) Or Char.IsLetter(CChar(K))) And CnC.Contains(K) Then GoTo Invio
                End If
                If Not CC.Contains(K) And Not WO(0).Contains("l") And Not WO(0).Contains("n") Then GoTo Invio
                ' "U" and "L" in the type part force upper or lower case after the checks.
                If WO(0).Contains("U") Then K = Char.ToUpper(CChar(K))
                If WO(0).Contains("L") Then K = Char.ToLower(CChar(K))
                If K = "¶" And carInvio = 1 Then Stop
                ' Characters above 126, such as accented letters in an "l" cell, must also be in
                ' CC, even though they pass the letter test.
                If Asc(K) > 126 And Not CC.Contains(K) Then GoTo Invio
                Agg &= K
                Pos += 1
            End If
Invio:
            ' Enter reaches here only with carInvio 2. A CRLF is inserted when field 0 starts with
            ' "0", and the caret moves past both characters.
            If Asc(K) = 13 And DatiCella.StartsWith("0") And carInvio = 2 Then
                Agg = vbCrLf
                Pos += 2
            End If
            If Agg = "" Then Exit Sub
            Agg = txtEdit.Text.Insert(Ins, Agg)
            ' IStart makes the undo entry store the caret after the new character, not the start
            ' position that TestoEdit sets.
            IStart = Pos
            TestoEdit(-1, -1) = Agg
            txtEdit.SelectionStart = Pos
            AggiornaCellaStringa(WO(3), K)
            ' A new empty row may be added once the last row has content.
            AggiungeInCoda()
        End If
    End Sub

    ''' <summary>
    ''' Filters an operator D ("x", "/", "+" or "-") typed at the caret. It is dropped at position
    ''' 0, after another operator, or when the character at SelectionStart+1 is an operator. For
    ''' example "12+" with the caret at 3 drops "-". Digits and other characters pass unchanged.
    ''' </summary>
    Private Sub ControllaInput(ByRef D As String)
        If IsNumeric(D) Then Exit Sub
        Dim SS As String = txtEdit.Text
        Dim [IS] As Int16 = txtEdit.SelectionStart

        'Prende in esame solo se D ha uno dei 4 segni di operazione matematica
        Dim FL As Boolean = (D = "x" OrElse D = "/" OrElse D = "+" OrElse D = "-")

        If FL = False Then Exit Sub

        If [IS] = 0 And FL Then D = "" : Exit Sub

        Dim PS As String = SS.Substring([IS] - 1, 1)
        Dim PD As String = ""
        If [IS] < (SS.Length - 1) Then PD = SS.Substring([IS] + 1, 1)

        'Legge il Carattere prima e dopo
        If FL And (PS = "x" OrElse PS = "/" OrElse PS = "+" OrElse PS = "-") Then
            D = ""
        ElseIf FL And (PD = "x" OrElse PD = "/" OrElse PD = "+" OrElse PD = "-") Then
            D = ""
        End If
    End Sub

    ''' <summary>
    ''' Adjusts the selection before Delete (K = Keys.Delete) or Backspace (K = 8) at caret X. A
    ''' CRLF pair is removed as one unit and a "¶" inside the text is stepped over. A K set to 0
    ''' tells the caller the key has been dealt with.
    ''' </summary>
    Private Sub CancellaInStringa(ByRef K As Int16, ByRef X As Int16)
        'Corregge SelectionStart e SelectionLength per un DELETE
        'tenendo conto della coppia \r\n

        Dim SS As String = txtEdit.Text
        Dim I As Int16 = 0      'Offset uguale a 1 se presente vbCrLf
        If txtEdit.SelectionLength = 0 Then

            If K = Keys.Delete Then

                If X >= SS.Length Then Exit Sub        'non si può cancellare oltre la fine del Testo
                If SS.Length > (X + 1) Then
                    If SS.Substring(X, 2) = vbCrLf Then I = 1
                End If
                If SS.Substring(X, 1) = "¶" Then
                    ' An inner "¶" is not deleted; the caret only moves past it. Only a trailing
                    ' one can be deleted.
                    If X + 1 < SS.TrimEnd.Length Then
                        txtEdit.SelectionStart = X + 1
                        K = 0
                        Exit Sub
                    End If
                End If
            End If

            If K = 8 Then

                If txtEdit.SelectionStart = 0 Then K = 0 : Exit Sub

                ' Backspace just after a CRLF removes the pair directly and puts the caret before
                ' it.
                If SS.Substring(X - 1, 1) = vbLf Then
                    txtEdit.Text = SS.Substring(0, X - 2) & SS.Substring(X)
                    txtEdit.SelectionStart = X - 2
                    K = 0 : Exit Sub
                End If

                If SS.Substring(X - 1, 1) = "¶" Then
                    If X < SS.TrimEnd.Length Then
                        txtEdit.SelectionStart = X - 1
                        K = 0
                        Exit Sub
                    End If
                End If

                ' Ordinary Backspace selects the character before the caret. If the text ends with
                ' "¶", that marker and the spaces before it are left out of the caret position.
                txtEdit.SelectionStart = X - 1
                SS = (txtEdit.Text).TrimEnd
                If SS.EndsWith("¶") Then
                    SS = SS.Substring(0, SS.Length - 1).TrimEnd
                    txtEdit.SelectionStart = SS.Length
                End If
            End If
            txtEdit.SelectionLength = 1 + I
        End If
    End Sub
#End Region

#Region "Scroll"
    'Routine Scroll up - scroll down con Key.Up e Key.Down
    Private Sub ScrollPannello(ByVal I As Int16, Optional ByVal X As Int16 = 0, Optional ByVal Flag As Boolean = False)
        Dim PnlDsp As Control = GrigliaEdit.Parent
        Dim OfsT As Int16 = 0
        Dim T As Int16 = GrigliaEdit.Top + PnlDsp.Top      'Scroller padre della tabella GrigliaEdit
        Dim Z As Int16 = Me.Top                              'Posizione del TextBox
        Dim R As Int16 = GrigliaEdit.CurrentCell.RowIndex    'Riga corrente
        Dim OffR As Int16 = GrigliaEdit.Rows(R).Height        'Altezza della riga corrente

        'Set punto di Scroll
        Dim T2 As Int16 = Math.Abs(PnlGriglie.Top) + PnlGriglie.Parent.ClientSize.Height
        ' T2 and T3 are the lowest visible points of PnlGriglie and PnlDsp, measured in panel
        ' coordinates.
        Dim T3 As Int16 = Math.Abs(PnlDsp.Top) + PnlGriglie.Parent.ClientSize.Height

        ' Wheel down close to the end: PnlGriglie is placed so that the bottom of PnlDsp lines up
        ' with the bottom of the client area, instead of moving one row.
        If (I = -1 And X = 32767 And T3 >= (PnlDsp.Height - OffR)) Then
            If T3 >= PnlDsp.Height Then Exit Sub
            PnlGriglie.Top = PnlGriglie.Parent.ClientSize.Height - PnlDsp.Height
            GoTo Cont
        End If

        If X < 32767 Then
            If I = -1 Then       'Scende verso il basso
                If Flag Then
                    ' When changing grid, nothing scrolls unless the editor is already below the
                    ' visible area. The offset combines X with the last row height of the grid
                    ' before GrigliaEdit in ListaG.
                    If Z < T2 Then Exit Sub
                    'Cerca l'altezza dell'ultima riga della griglia precedente
                    T2 = ListaG.IndexOf(GrigliaEdit)
                    T2 = ListaG(T2 - 1).Rows(ListaG(T2 - 1).RowCount - 1).Height
                    OffR = -(X + (T2 - OffR))
                Else
                    'Scroll normale
                    OfsT = Z + OffR - T2
                    ' A normal Down scrolls only when the editor's bottom passes T2. It scrolls by
                    ' the taller of this row and the next. For example Z 580, row 22 and T2 590 go
                    ' past by 12, so the panel moves 22 or more.
                    If OfsT < 0 Then Exit Sub
                    If GrigliaEdit.Rows(R + 1).Height > OffR Then OffR = GrigliaEdit.Rows(R + 1).Height
                End If
                PnlGriglie.Top -= OffR
                GoTo Cont
            End If

            If I = 1 Then       'Sale verso l'alto
                If Not Flag Then OffR = GrigliaEdit.Rows(R - 1).Height
                ' Up scrolls only when the editor is above the top of the visible area plus one
                ' row, and then the editor's row goes back to the top.
                If Z >= (Math.Abs(PnlDsp.Top) + OffR) Then Exit Sub
                PnlGriglie.Top = -Me.Top + 2
                If Not Flag Then PnlGriglie.Top += OffR
                GoTo Cont
            End If
        End If

        ' Wheel path: at the top of the panel, scrolling up just resets it to 0. Near the bottom
        ' the panels move by one row and the scroll bar is set to 100.
        If PnlDsp.Top >= 0 And I > 0 Then PnlDsp.Top = 0 : GoTo Cont
        If (Math.Abs(PnlDsp.Top) + ScrollVerticale.LargeChange) >= ScrollVerticale.Maximum - OffR And I < 0 Then
            PnlGriglie.Top -= OffR
            PnlDsp.Top -= OffR
            ScrollVerticale.Value = 100
            Exit Sub
        End If
        If PnlDsp.Top >= 0 And I > 0 Then PnlDsp.Top = 0 : GoTo Cont
        If Math.Abs(PnlDsp.Top) + ScrollVerticale.LargeChange >= ScrollVerticale.Maximum And I < 0 Then Exit Sub

        Dim I1 As Int16 = I

        ' On the first row going up, or the last row going down, the current row's height is used
        ' because there is no next row.
        If (GrigliaEdit.CurrentCell.RowIndex = 0 And I = 1) Or (GrigliaEdit.CurrentCell.RowIndex = (GrigliaEdit.RowCount - 1) And I = -1) Then I1 = 0

        Try
            ' The step is the row height plus 4, signed by the direction.
            OfsT = (GrigliaEdit.Rows(GrigliaEdit.CurrentCell.RowIndex - I1).Height + 4) * I
        Catch ex As Exception
            Stop
            Exit Sub
        End Try

        If X = 32767 Then
        ElseIf I = -1 And (Me.Top + Me.Height) < (PnlDsp.Parent.Height) Then
            Exit Sub
        ElseIf I = 1 And PnlDsp.Top > 0 Then
            Exit Sub
        ElseIf X <> 0 Then
            OfsT = X
        End If
5:      PnlDsp.Top += OfsT
' The scroll bar follows PnlDsp. On the second-last row it is pushed to Maximum, so the bar shows
' the end.
Cont:
10:     ScrollVerticale.Value = Math.Abs(PnlDsp.Top)
        If GrigliaEdit.CurrentCell.RowIndex = (GrigliaEdit.RowCount - 2) Then ScrollVerticale.Value = ScrollVerticale.Maximum
    End Sub

    ''' <summary>
    ''' Keeps the overlay on the current cell's row as the grid scrolls. When the row is off screen
    ''' the overlay stays where it is. A Y of 0 becomes -32768 before the top is set.
    ''' </summary>
    Public Sub DgV_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs)
        If GrigliaEdit Is Nothing Then Exit Sub
        If GrigliaEdit.CurrentCell Is Nothing Then Exit Sub
        Dim C As Int16 = GrigliaEdit.CurrentCell.ColumnIndex
        Dim R As Int16 = GrigliaEdit.CurrentCell.RowIndex
        Dim Ok As Int16 = GrigliaEdit.GetCellDisplayRectangle(C, R, True).Y

        If Ok = 0 Then Ok = Short.MinValue
        If GrigliaEdit.Rows(R).Displayed = False Then Exit Sub
        Me.Top = Ok + GrigliaEdit.Top + 1
    End Sub

    ''' <summary>
    ''' A resized grid moves its cells, so the overlay is placed again, but only while it is
    ''' visible.
    ''' </summary>
    Private Sub DgV_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        If GrigliaEdit Is Nothing Then Exit Sub
        If GrigliaEdit.CurrentCell Is Nothing Then Exit Sub

        If Me.Visible = True Then
            Dim C As Int16 = GrigliaEdit.CurrentCell.ColumnIndex
            Dim R As Int16 = GrigliaEdit.CurrentCell.RowIndex
            MetteTxt(C, R)
        End If
    End Sub
#End Region

#Region "Gestione Tastiera"
    ''' <summary>
    ''' Records each change for undo. IStart, when set by InputStringa, is used once instead of the
    ''' current SelectionStart and then reset.
    ''' </summary>
    Private Sub txtEdit_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEdit.TextChanged
        Dim ISS As Int16 = IStart
        IStart = -1
        If ISS = -1 Then ISS = txtEdit.SelectionStart
        If NoAdd = False Then
            URC.AddItem(txtEdit.Text, ISS)
            AnnullaToolStripMenuItem.Enabled = URC.CanUndo
            RipristinaToolStripMenuItem.Enabled = URC.CanRedo
        End If
    End Sub

    Private Sub txtEdit_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtEdit.KeyPress
        ' Swallows the character that follows Ctrl+Enter or a Ctrl clipboard shortcut.
        If Control13 Then Control13 = False : e.Handled = True : Exit Sub
        'Alla Pressione di tasto
        If CaratteriSpeciali Is Nothing = False Then
            ' noInput is cleared before the call, so only a 1 set during this call rejects the
            ' key. The previous value is then put back.
            Dim h As Int16 = noInput
            noInput = 0
            CaratteriSpeciali.DynamicInvoke(Nothing, e, DatiCella)
            If noInput = 1 Then noInput = h : e.Handled = True : Exit Sub
            noInput = h
        End If

        Dim I As Int16 = txtEdit.SelectionStart
        Dim SS As String = txtEdit.Text

        Dim K1 As Int16 = 0
        Dim ctrlO As String = ""
        Dim K5 As String = e.KeyChar
        Dim K As String = K5

        'Cancella carattere in esubero
        If K5 = vbBack And CellaNumerica("") Then
            K = "8"    'Carattere Backspace
            CellaNumerica(K)
            If K = "" Then e.Handled = True : Exit Sub
        End If

        Dim I1 As Int16 = -1
        ' Backspace in every other case goes through ControllaEspressione, which marks the event
        ' as handled.
        ControllaEspressione(I1, "", Nothing, e)

        Dim WO() As String = DatiCella.Split(";")(2).Split("¨")

        ' SS was read before CellaNumerica appended a ","; if the comma was not there before, it
        ' is removed again and the caret goes to the end.
        If Val(WO(0)) <> 0 And WO(3) = "," Then
            If SS.Contains(",") = False Then    'Evita la perdita del primo carattere quando si inserisce la virgola
                txtEdit.Text = txtEdit.Text.Replace(",", "")
                txtEdit.SelectionStart = txtEdit.Text.Length
            End If
        End If

        If e.Handled Then Exit Sub

        ' Tab is ignored here; KeyDown has already used it to move between cells.
        If txtEdit.ReadOnly Or e.KeyChar = ChrW(Keys.Tab) Then e.Handled = True : Exit Sub
        If Not CnC Is Nothing Then
            If CnC.Contains(K5) Then e.Handled = True
        End If

        Dim I2, I3 As Int16     'Colonna e riga della cella X;Y
        I2 = -1 : I3 = -1
        If Not GrigliaEdit Is Nothing Then
            I2 = GrigliaEdit.CurrentCell.ColumnIndex
            I3 = GrigliaEdit.CurrentCell.RowIndex
        End If

        'Non consente il carattere Escape Chr(27)
        If Asc(K5) = 27 Then e.Handled = True : Exit Sub

        'Gestione Invio
        If K5 = vbCr And carInvio = 2 Then
            'Continua l'evento
        Else
            ' Multi-line cells let the TextBox insert the character itself. Only CnC characters
            ' and those above 126 that are not in CC are blocked.
            If txtEdit.ScrollBars <> ScrollBars.None Then
                If Not CnC Is Nothing Then
                    If CnC.Contains(K5) Then e.Handled = True : Exit Sub
                End If

                If Asc(K5) > 126 And CC.Contains(K5) = False Then e.Handled = True
                Exit Sub
            End If

            ' Every other character is blocked here and, if allowed, put in by InputStringa.
            e.Handled = True    'blocca la gestione del ritorno a capo
            ' With carInvio 0, Enter only tells the host (-32767).
            If K5 = vbCr And carInvio = 0 Then
                I2 = -32767
                If GestioneCelle Is Nothing = False Then GestioneCelle.DynamicInvoke(I2, I2)
                Exit Sub
            End If
            ' A space in a numeric cell is reported as -32766 and then still goes to InputStringa.
            If K5 = " " And CellaNumerica("") And Not GestioneCelle Is Nothing Then
                I2 = -32766
                GestioneCelle.DynamicInvoke(I2, I2)
            End If
        End If

        InputStringa(e)
    End Sub

    ''' <summary>
    ''' Key order: CaratteriSpeciali or GestioneFrecce take over when set. Backspace is left to
    ''' KeyPress. Numeric Delete and the clipboard shortcuts go to ControllaEspressione. Ctrl+Enter
    ''' is swallowed, and other keys go to GestioneControl when set. What is left becomes date caret
    ''' moves, Tab, or moves between cells.
    ''' </summary>
    Private Sub txtEdit_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyDown
        If CaratteriSpeciali Is Nothing = False Then
            CaratteriSpeciali.DynamicInvoke(e, Nothing, DatiCella)
            Exit Sub
        End If

        Dim I As Int16 = txtEdit.SelectionStart     'Posizione del caret
        Dim K As Int16 = e.KeyCode
        Dim K1 As Int16 = K

        ' The saved selection is cleared on every key, so VerificaForm does not reuse it after
        ' navigation.
        iSel = 0 : iLen = 0
        If GestioneFrecce Is Nothing = False Then
            GestioneFrecce.DynamicInvoke(K1)
            Exit Sub
        End If

        If K = Keys.Back Then Exit Sub

        Dim I1 As Int16 = -1

        'Cancella carattere in esubero
        If K = Keys.Delete And CellaNumerica("") Then
            Dim KD As String = "46"
            CellaNumerica(KD)
            If KD = "" Then e.Handled = True : Exit Sub
        End If

        ' Handles Delete, Ctrl+X, Ctrl+C, Ctrl+Insert, Ctrl+V and Shift+Insert, and marks Delete
        ' and those shortcuts as handled.
        ControllaEspressione(I1, "", e, Nothing)

        If e.Handled Then Exit Sub

        If e.Control And e.KeyCode = Keys.Enter Then
            e.Handled = True
            Control13 = True
            Exit Sub
        ElseIf K = Keys.Delete Then
            e.Handled = True
            txtEdit_KeyPress(Nothing, Nothing)
            Exit Sub
        ElseIf Not GestioneControl Is Nothing Then
            GestioneControl.DynamicInvoke(e)
            Exit Sub
        ElseIf K = Keys.Enter Then
            ' Without GestioneControl, plain Enter is swallowed.
            e.Handled = True
            Exit Sub
        ElseIf Not GestioneControl Is Nothing Then
            GestioneControl.DynamicInvoke(e)
            Exit Sub
        End If

        If e.Shift And (K = Keys.Up Or K = Keys.Down) Then Exit Sub
        If e.Shift And K = Keys.Tab And GrigliaEdit Is Nothing And Not CaratteriSpeciali Is Nothing Then
            CaratteriSpeciali.DynamicInvoke(Nothing, Nothing, "<")
            e.Handled = True
            Exit Sub
        ElseIf K = Keys.Tab And GrigliaEdit Is Nothing And Not CaratteriSpeciali Is Nothing Then
            CaratteriSpeciali.DynamicInvoke(Nothing, Nothing, ">")
            e.Handled = True
            Exit Sub
        End If
        ' In multi-line cells every key but Tab keeps its normal TextBox meaning.
        If (K <> Keys.Tab) And txtEdit.ScrollBars <> ScrollBars.None Then Exit Sub

        If K = Keys.Left Or K = Keys.Right Then
            ' Date cells: the caret is moved before the TextBox handles the arrow, so one press
            ' jumps over a "/". With "dd/mm/yyyy", Right at 1 becomes 2 and ends at 3, and Left at
            ' 3 becomes 2 and ends at 1.
            If DatiCella.Contains("DATA") Then
                Dim Tp As Int16 = Val(DatiCella.Split(";")(2).Split("¨")(1))
                If K = Keys.Left Then
                    If I = 3 Then I = 2
                    If I = 6 Then I = 5
                    ' Part 1 of 4 or 6 means a fixed part of the year. Left from that part goes
                    ' back into the month, and Right with 6 jumps from 4 to 7.
                    If I > 6 And Tp = 4 Then I = 5
                    If (I = 7 Or I = 8) And Tp = 6 Then I = 5
                End If

                If K = Keys.Right Then
                    If I = 1 Then I = 2
                    If I = 4 Then
                        If Tp = 4 Then
                            I = 3
                        ElseIf Tp = 6 Then
                            I = 7
                        ElseIf Tp = 8 Then
                            I = 5
                        End If
                    End If
                End If
                txtEdit.SelectionStart = I
            End If
            ' Left and Right never change cells; only Tab does.
            Exit Sub
        Else
            If K = Keys.Tab Then
                ' The -32768 marker on pnlHelp turns Tab off.
                If pnlHelp.Top = Short.MinValue Then e.Handled = True : Exit Sub
                ' Tab becomes Right (39) and Shift+Tab becomes Left (37), and these then move the
                ' cursor between cells in the grid.
                If e.Shift Then K = 37 Else K = 39
            End If

            If GrigliaEdit Is Nothing Then Exit Sub
            If K >= 33 And K <= 36 Or K >= 37 And K <= 40 Then
                'Esegue lo scorrimento anche in Multilinea
                If txtEdit.Multiline And (K = 38 Or K = 40) Then
                    Dim K2 As Int16 = txtEdit.GetLineFromCharIndex(txtEdit.SelectionStart)
                    Dim K3 As Int16 = txtEdit.GetLineFromCharIndex((txtEdit.Text).Length)

                    If (K2 = 0 And K3 = 0) Then GoTo NoUpDown

                    If K = 38 And K2 = 1 And (txtEdit.SelectionStart = txtEdit.GetFirstCharIndexOfCurrentLine) Then txtEdit.SelectionStart = 0 : Exit Sub
                    If K = 38 And K2 > 0 Then Exit Sub
                    If K = 40 And K2 < K3 Then Exit Sub

                    If K = 40 And (txtEdit.SelectionStart = txtEdit.GetFirstCharIndexFromLine(K3)) Then txtEdit.SelectionStart = txtEdit.Text.Length : Exit Sub
                End If

NoUpDown:
                ' Up and Down are marked handled so the TextBox does not also move the caret.
                If K = 38 Or K = 40 Then e.Handled = True
                txtEdit_KeyDown(K, e)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Works out the target cell for key K. It stays between columns ECelle(1) and ECelle(2) and
    ''' skips hidden columns, CelleNO columns, hidden rows and RighiNO rows. It tells the host and
    ''' then calls VerificaForm. Off the top it reports -11; off the bottom with several grids it
    ''' reports -2.
    ''' </summary>
    Private Sub txtEdit_KeyDown(ByRef K As Int16, ByVal e As System.Windows.Forms.KeyEventArgs)
        'Spostamento lungo la griglia
        Dim JC As Int16 = GrigliaEdit.CurrentCell.ColumnIndex
        Dim JR As Int16 = GrigliaEdit.CurrentCell.RowIndex
        Dim CtrlO As String = ""
        Dim Offst As Int16 = 0
        Dim C1 As Int16 = 0     'Primo estremo colonna
        Dim C2 As Int16 = GrigliaEdit.ColumnCount - 1       'Ultimo estremo colonna
        Dim R1 As Int16 = 0     'Primo estremo riga
        Dim R2 As Int16 = GrigliaEdit.RowCount - 1    'Ultimo estremo riga 
        Dim LRg As String = ""
        Dim LCl As String = ""
        Dim I As Int16
        Dim GrigliaBack As DataGridView
        Dim OffstT As Int16

        ' The grid is scrolled first, using the row being left.
        ScrollPagina(GrigliaEdit, K, JR)
        LCl = CelleNO
        If LCl Is Nothing Then LCl = ""

        If ECelle Is Nothing = False Then
            ' A right limit of -1 means the last column.
            C1 = ECelle(1) : C2 = ECelle(2) : If C2 = -1 Then C2 = GrigliaEdit.ColumnCount - 1
        End If

resetta_Coordinate:
        I = JR
        Select Case K
            Case Keys.Left
                While True
                    JC -= 1
                    ' Left past the first column wraps to the last visible one and turns into Up,
                    ' so with columns 0 to 5 visible, Left from 0 goes to column 5 on the row
                    ' above.
                    If JC < C1 Then
                        While True
                            JC = C2
                            If GrigliaEdit.Columns(JC).Visible Then K = 38 : GoTo resetta_Coordinate
                            C2 -= 1
                        End While
                    End If
                    ' Columns listed in CelleNO are never reached from the keyboard.
                    If GrigliaEdit.Columns(JC).Visible And Not LCl.Contains("," & JC.ToString & ",") Then Exit While
                End While
            Case Keys.Up
                While True
                    JR -= 1
                    If JR = -1 Then
                        ' Up from row 0 reports (-11, -1) and stays in place.
                        If GestioneCelle Is Nothing = False Then JC = -11 : GestioneCelle.DynamicInvoke(JC, JR)
                        Exit Sub
                    End If

                    If JR < R1 Then
                        If GrigliaEdit.CurrentCell.RowIndex = 0 Then Exit Sub

                        GrigliaBack = GrigliaEdit
                        OffstT = Me.Top
                        If GriglieMultiple Then
                            JC = -1
                            GestioneCelle.DynamicInvoke(JC, JR)
                            If GrigliaBack Is ListaG(0) Then Exit Sub
                        End If

                        If Not ScrollVerticale Is Nothing Then
                            Me.Top = GrigliaEdit.Top + GrigliaEdit.Height - GrigliaEdit.Rows(GrigliaEdit.RowCount - 1).Height
                            ScrollPannello(I - JR, OffstT - Me.Top, True)
                        End If

                        Exit Sub
                    End If
                    ' The row loop keeps going until it finds a visible row that is not listed.
                    If GrigliaEdit.Rows(JR).Visible And Not RighiNO.Contains("," & JR.ToString & ",") Then Exit While
                End While
                C1 = -11
            Case Keys.Right
                While True
                    JC += 1
                    If JC > C2 Then
                        While True
                            JC = C1
                            ' Right past the last column wraps to the first visible one and turns
                            ' into Down.
                            If GrigliaEdit.Columns(JC).Visible Then K = 40 : GoTo resetta_Coordinate
                            C1 += 1
                        End While
                    End If
                    If GrigliaEdit.Columns(JC).Visible And Not LCl.Contains("," & JC.ToString & ",") Then Exit While
                End While
            Case Keys.Down
                While True
                    JR += 1
                    If JR > R2 + 1 Then Exit Sub
                    ' Down past the last row reports -2 with JR equal to RowCount. It stops when
                    ' the grid is the last one in ListaG, and with ScrollVerticale it moves the
                    ' editor to the top of the grid.
                    If JR = R2 + 1 Then
                        GrigliaBack = GrigliaEdit
                        OffstT = Me.Top
                        If GriglieMultiple Then
                            JC = -2
                            GestioneCelle.DynamicInvoke(JC, JR)
                            If GrigliaBack Is ListaG(ListaG.Count - 1) Then Exit Sub
                        End If

                        If Not ScrollVerticale Is Nothing Then
                            Me.Top = GrigliaEdit.Top
                            ScrollPannello(I - JR, -(Me.Top - OffstT), True)
                        End If
                        Exit Sub
                    End If

                    ' With Tag "CompRif", Down stops before a row whose column 3 is empty.
                    If Me.Tag = "CompRif" AndAlso GrigliaEdit.Item(3, JR).Value = "" Then Exit Sub
                    If GrigliaEdit.Rows(JR).Visible And Not RighiNO.Contains("," & JR.ToString & ",") Then Exit While
                End While
            Case Keys.PageUp
                ' Page keys move by the number of rows fully shown and don't check skipped rows.
                JR -= GrigliaEdit.DisplayedRowCount(False)
                If JR < 0 Then JR = 0
            Case Keys.PageDown
                JR += GrigliaEdit.DisplayedRowCount(False)
                If JR > GrigliaEdit.RowCount - 1 Then JR = GrigliaEdit.RowCount - 1
            Case Keys.End, Keys.Home
                ' Home and End move only with Ctrl. Ctrl+End also scrolls the grid one row.
                If Not e.Control Then Exit Sub
                If K = Keys.End Then
                    JR = GrigliaEdit.RowCount - 1
                    Dim Fd As Int16 = GrigliaEdit.FirstDisplayedScrollingRowIndex
                    If Fd < GrigliaEdit.RowCount - 1 Then GrigliaEdit.FirstDisplayedScrollingRowIndex = Fd + 1
                End If
                If K = Keys.Home Then JR = 0
            Case Else
                Exit Sub
        End Select

        'Scroll del pannello solo se esiste la ScrollBar verticale
        If (K = Keys.Up Or K = Keys.Down) And Not ScrollVerticale Is Nothing Then
            ' Only the direction is passed on, so the panel moves one step whatever the row
            ' distance.
            Offst = I - JR
            If Offst < 0 Then Offst = -1 Else Offst = 1
            ScrollPannello(Offst)
        End If

        ' VerificaForm may still move the target because of redirects or skipped rows, after the
        ' host has been told.
        GestioneCelle.DynamicInvoke(JC, JR)
        VerificaForm(JC, JR)
    End Sub
#End Region

#Region "Drag and Drop"
    Private Sub txtEdit_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtEdit.DragEnter
        ' Any dragged data is accepted as a copy.
        e.Effect = DragDropEffects.Copy
    End Sub

    Private Sub txtEdit_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles txtEdit.DragDrop
        ' The dropped text replaces the whole editor and cell text, and the drop is reported as
        ' -5.
        Dim tempStr As String = e.Data.GetData("Text")
        txtEdit.Text = tempStr

        GrigliaEdit.CurrentCell.Value = txtEdit.Text
        Dim I As Int16 = -5
        GestioneCelle.DynamicInvoke(I, I)
    End Sub
#End Region

#Region "Aggiorna Valore dei Campi in GrigliaEdit"
    ''' <summary>
    ''' Saves txtEdit's text to the cell or label after a character D in a cell of kind T. Ordinary
    ''' text is formatted by the "M" (title case) and "I" (address) type flags, trimmed and prefixed
    ''' with Sp. Enter and date cells are saved as they are.
    ''' </summary>
    Private Sub AggiornaCellaStringa(ByVal T As String, ByVal D As String)
        Dim SS As String = txtEdit.Text

        If Asc(D) <> 13 AndAlso T <> "DATA" Then
            Dim WS As String = DatiCella.Split(";")(2).Split("¨")(0)
            If WS.Contains("M") Then InizialiMaiuscole(SS)
            If WS.Contains("I") Then FormattaIndirizzo(SS)

            SS = Sp & SS.Trim
        End If

        ' Must run before the target is written, because ComandoSalva compares the new text with
        ' the old value.
        ComandoSalva(SS)    'salva la stringa
        If GrigliaEdit Is Nothing Then
            lbEdit.Text = SS
        Else
            GrigliaEdit.CurrentCell.Value = SS
        End If

        If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(Short.MinValue, Short.MinValue)
        ' After Enter, txtEdit reloads the stored value and keeps the caret where it was.
        If Asc(D) = 13 Then
            Dim SL As Int16 = txtEdit.SelectionStart
            TestoEdit(-1, -1) = GrigliaEdit.CurrentCell.Value
            txtEdit.SelectionStart = SL
        End If
    End Sub

    ''' <summary>
    ''' Rewrites the numeric text T in the format from field 2,
    ''' "len¨int.dec¨min-decimals/int-digits/zero-text¨separator". It then stores T in the cell or
    ''' label and returns it through T. For example, with "10¨6.2¨2/1/¨." the text "12.3" becomes
    ''' "12.30".
    ''' </summary>
    Public Sub AggiornaCellaNumero(ByRef T As String)
        Dim TC As String = DatiCella.Split(";")(2)
        Dim WO() As String = TC.Split("¨")
        Dim WQ() As String = WO(2).Split("/")
        ReDim Preserve WQ(2)
        Dim WT1 As Int16 = Val(WQ(0))      'Stile di allineamento
        Dim WR As Int16 = Val(WQ(1))    'Arrotondamento
        If WR = 0 Then WR = 1

        Dim WT2 As Int16 = Val(WO(1).Split(".")(0))    'Numero Intero
        Dim WT3 As Int16 = Val(WO(1).Split(".")(1))    'Numero Decimale

        Dim WS As String = WO(3)      'Separatore
        ' A separator part longer than one character uses its second character as the separator.
        ' The whole part is what an empty cell shows, as set further below.
        If WO(3).Length > 1 Then WS = WO(3)(1)

        If T.Contains(WS) = False Then T &= WS

        Dim WSa, WSb As String

        Dim A1 As Int16
        A1 = T.IndexOf(WS)

        ' When there is no minimum of decimals but both digit counts are set, the separator is
        ' left out of the result.
        If WS <> "/" And WT1 = 0 And WT2 <> 0 And WT3 <> 0 Then WS = ""
        WSa = T.Substring(0, A1)
        WSb = T.Substring(A1 + 1)

        If WSb.Length > WT3 And WT3 > 0 Then
            WSb = WSb.Insert(WT3, ".")
            ' Extra decimals are rounded to WT3 digits by CShort, so "456" with WT3 2 becomes
            ' 45.6, which gives 46.
            WSb = CShort(Val(WSb)).ToString
        End If

        ' Fraction cells: with a non-zero first option, an empty or zero part becomes 1, and 1/1
        ' clears the whole value.
        If WS = "/" Then
            If (WT1 > 0) Then
                WSa = Val(WSa).ToString
                If (Val(WSa) = 0) Then WSa = "1"

                WSb = Val(WSb).ToString
                If (Val(WSb) = 0) Then WSb = "1"

                If WSa = "1" And WSb = "1" Then WS = "" : WSa = "" : WSb = ""
            End If
        Else
            ' Decimals are padded to WT1 zeros and trailing zeros are then trimmed back down to
            ' WT1. "5" becomes "50", "" becomes "00", and "123" stays "123".
            WSb &= New String("0"c, WT1)

            While True
                If WSb.EndsWith("0") = False Then Exit While
                If WSb.Length = WT1 Then Exit While
                WSb = WSb.Substring(0, WSb.Length - 1)
            End While

            If WR > 0 And WS = "." Then
                ' WR is at least 1, so the integer part gets at least one digit: an empty integer
                ' part becomes "0".
                WSa = Val(WSa).ToString(New String("0"c, WR))
            End If
        End If
        T = WSa & WS & WSb

        If (WS <> "") And T.StartsWith(WS) Then T = "0" & T
        Dim Cs As String = ""
        If T <> "" Then Cs = T.Substring(0, 1)

        ' A zero result is replaced by the zero-text option, or by "-" alone, so a sign typed
        ' first is not lost.
        If Val(WSa) = 0 And Val(WSb) = 0 Then
            T = WQ(2)
            If Cs = "-" Then T = Cs
        End If

        If T Is Nothing Then T = ""
        ' Clean-up: a lone separator becomes empty, a separator at either end is removed, and a
        ' leading "," or "." is dropped.
        If T = "" Or Not T.Contains(WS) Then
        ElseIf T = WS Then
            T = ""
        ElseIf T <> "" And (T.StartsWith(WS) Or T.EndsWith(WS)) Then
            T = T.Replace(WS, "")
        ElseIf T.StartsWith(",") Or T.StartsWith(".") Then
            T = T.Substring(1)
        End If

        If GrigliaEdit Is Nothing = False Then
            If T = "" And WO(3).Length > 1 Then T = WO(3)
            ' The cell is written only when the value changed, so an edit that changes nothing
            ' triggers no CellValueChanged.
            If T Is Nothing Or T = GrigliaEdit.CurrentCell.Value Then Exit Sub
            GrigliaEdit.CurrentCell.Value = T
        Else
            lbEdit.Text = T
        End If
    End Sub

    ''' <summary>
    ''' Turns on the save button when A differs from the value now in the target, and makes the
    ''' cancel button match it. This must be called before the target is overwritten.
    ''' </summary>
    Private Sub ComandoSalva(ByVal A As String)
        If GrigliaEdit Is Nothing Then
            If (btnSalva Is Nothing = False) AndAlso lbEdit.Text <> A Then btnSalva.Enabled = True
            If btnAnnulla Is Nothing = False Then btnAnnulla.Enabled = btnSalva.Enabled
            Exit Sub
        End If
        If (btnSalva Is Nothing = False) AndAlso GrigliaEdit.CurrentCell.Value <> A Then btnSalva.Enabled = True
        If btnSalva Is Nothing = False AndAlso btnAnnulla Is Nothing = False Then btnAnnulla.Enabled = btnSalva.Enabled
    End Sub
#End Region

#Region "Menu Tasto Destro del Mouse"
    ''' <summary>
    ''' One handler serves all seven menu items. The command is the sender's name without
    ''' "ToolStripMenuItem", in lower case. Keyboard paths call it directly: Delete and Ctrl+X pass
    ''' Nothing as e, Backspace passes its KeyPressEventArgs. The result is always written back to
    ''' the cell or label.
    ''' </summary>
    Private Sub TagliaToolStripMenuItem_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles TagliaToolStripMenuItem.Click, CopiaToolStripMenuItem.Click, EliminaToolStripMenuItem.Click, IncollaToolStripMenuItem.Click, SelezionaTuttoToolStripMenuItem.Click, AnnullaToolStripMenuItem.Click, RipristinaToolStripMenuItem.Click
        Dim Bx As String = sender.Name
        Bx = Bx.Replace("ToolStripMenuItem", "").ToLower
        If SoloLet And Bx <> "copia" Then Exit Sub      'Solo lettura blocca "Taglia" e "Inserisce"

        Dim WS As String = txtEdit.Text
        If CellaNumerica() Then
            ' A numeric cell holding only a separator counts as empty.
            If WS = "," Or WS = "." Then WS = "" : txtEdit.Text = WS
        End If

        Dim I As Int16 = txtEdit.SelectionStart

        Dim WSdel As String = txtEdit.SelectedText
        Dim F As Int16 = 0
        Dim WT As String = WS
        If WSdel <> "" Then
            ' WT previews the text once the selection is removed, so ControlloClipBoard can check
            ' it before anything changes.
            WT = WS.Substring(0, I) & WS.Substring(I + WSdel.Length)
        End If

        Dim WincollaSave As String = ""
        ' The cell's value before the command, used to decide whether the save button lights.
        If Not GrigliaEdit Is Nothing Then WincollaSave = GrigliaEdit.CurrentCell.Value      'Valore della cella al momento dell'attivazione

        Select Case Bx
            Case "annulla", "ripristina"
                ' NoAdd stops the restored text from being added to the history again.
                NoAdd = True
                If Bx.StartsWith("a") Then URC.Undo() Else URC.Redo()
                txtEdit.Text = URC.CurrentItem
                txtEdit.SelectionStart = URC.CurrentCur
                NoAdd = False
            Case "taglia", "elimina"
                If noInput = 1 Then Exit Sub
                ' A selection of only CR or only LF is widened to the whole CRLF pair.
                If WSdel = vbCr Then txtEdit.SelectionLength = 2 : WSdel = vbCrLf
                If WSdel = vbLf Then txtEdit.SelectionStart = I - 1 : txtEdit.SelectionLength = 2 : WSdel = vbCrLf

                ' This local CC hides the field and is only the C1 flag for ControlloClipBoard. It
                ' is 0 when e is Nothing, which moves the caret past a selected separator.
                Dim CC As Int16 = 0

                If Not e Is Nothing Then CC = -1
                If CancellaUltimo = False Then
                    Dim Tp As Int16 = 0
                    ControlloClipBoard(WT, Tp, WSdel, CC)
                    ' ControlloClipBoard returns -1 when the deletion must not happen.
                    If Tp = -1 Then Exit Sub
                End If

                ' The clipboard before the cut. For "elimina" it is put back afterwards, so
                ' deleting does not change what the clipboard held.
                WT = Clipboard.GetText
                txtEdit.Cut()
                'risalva il clip originale solo se "Elimina"
                If Bx.StartsWith("e") And WT <> "" Then Clipboard.SetText(WT)

                ' For a numeric cut, the clipboard gets the selected text as it was.
                If CellaNumerica() And Bx.StartsWith("t") And WSdel <> "" Then Clipboard.SetText(WSdel)
                CopiaToolStripMenuItem.Enabled = False
                TagliaToolStripMenuItem.Enabled = False
                EliminaToolStripMenuItem.Enabled = False

            Case "copia"
                txtEdit.Copy()
                IncollaToolStripMenuItem.Enabled = True
                ' After a copy, paste is offered only while noInput is 0.
                IncollaToolStripMenuItem.Enabled = noInput = 0
            Case "incolla"
                F = 1
                ' ControlloClipBoard replaces the clipboard with a filtered version. -1 cancels
                ' the paste, and -2 means it has already written the numeric result to txtEdit.
                ControlloClipBoard(WT, F, WSdel)
                If F = -1 Then Exit Sub
                If F = -2 Then GoTo Update1
                txtEdit.Paste()
            Case "selezionatutto"
                txtEdit.SelectAll()
                Exit Sub
        End Select

Update1:
        AnnullaToolStripMenuItem.Enabled = URC.CanUndo
        RipristinaToolStripMenuItem.Enabled = URC.CanRedo

        WS = txtEdit.Text
        I = txtEdit.SelectionStart

        WT = WS
        WSdel = ""

        If CellaNumerica(WSdel) And Bx = "," Then
            'Formatta Categorie Numeriche
            CompattaLire(WT)
            Dim N As Double = Val(WT)
            WSdel = ""
            Dim ws1 As String = ""
            WT = Formatta(N, WSdel, ws1)
            If F = 1 Then
                NoAdd = True
                txtEdit.Text = WT
                txtEdit.SelectionStart = I
                NoAdd = False
            End If
        End If

        If GrigliaEdit Is Nothing Then
            lbEdit.Text = WT
        Else
            Dim S3 As String = ""
            If CellaNumerica(S3) Then
                AggiornaCellaNumero(WT)
            Else
                ' Numeric cells are formatted through AggiornaCellaNumero; other cells get the Sp
                ' prefix.
                GrigliaEdit.CurrentCell.Value = Sp & WT
            End If
            If btnSalva Is Nothing = False AndAlso GrigliaEdit.CurrentCell.Value <> WincollaSave Then
                btnSalva.Enabled = True
                If Not btnAnnulla Is Nothing Then btnAnnulla.Enabled = True
            End If

            ' Reported to the host as a value change (-32768).
            If GestioneCelle Is Nothing = False Then GestioneCelle.DynamicInvoke(Short.MinValue, Short.MinValue)
        End If
    End Sub
#End Region

#Region "Input Numerico"
    'D = Stringa input
    Private Sub InputNumerico(ByVal F As String, ByRef e As KeyPressEventArgs, Optional ByVal D As String = "")
        ' Puts a numeric key into txtEdit. F is field 2, "[-]len¨int.dec¨round¨separator", and
        ' part 1 must contain ".". The key is marked handled and placed by this code, and the text
        ' is written to the cell through AggiornaCellaNumero. A leading "-" in F allows a minus
        ' sign.
        Dim WNumerici As String = "0123456789.,"

        'Aggiunge il segno (-) se previsto
        If F.StartsWith("-") Then WNumerici &= "-" : F = F.Substring(1)

        Dim WF() As String = F.Split("¨")
        Dim deCimali As String = WF(1).Split(".")(1)    'Decimali
        Dim W2 As Int16 = Val(WF(0))    'Lunghezza totale
        Dim W3 As Int16 = Val(WF(1).Split(".")(0))    'Num intere
        Dim W4 As Int16 = Val(WF(1).Split(".")(1))    'Num decimali
        Dim W5 As Int16 = Val(WF(2))
        Dim S As Char = WF(3)
        ' A "?" for decimals takes the count from nDEuro, and the integer digits are whatever the
        ' total length leaves.
        If deCimali = "?" Then W4 = nDEuro : W3 = W2 - W4 - 1

        If WF(3).Length > 1 Then S = WF(3)(1)

        If WNumerici.Contains(S) = False Then WNumerici &= S

        If WF(2) = "?" And S = "," Then W5 = nDEuro

        ' F now means "separator allowed": "." when there are decimals, or when neither digit
        ' count is set, and "" otherwise.
        If W4 > 0 Or W3 = 0 And W4 = 0 Then F = "." Else F = ""

        'SS = Stringa txtEdit    IS = Inizio selezione
        Dim [IS], LS As Int16
        [IS] = txtEdit.SelectionStart
        LS = 0
        Dim SS As String
        SS = txtEdit.Text
        Dim SU As String = txtEdit.SelectedText
        ' Nothing can be typed in front of a leading minus unless there is a selection.
        If SS.StartsWith("-") And [IS] = 0 And SU = "" Then Exit Sub
        If SU.Contains(S) Then
            ' A selection containing the decimal separator can be replaced only when it is at the
            ' start or end of the text.
            If SS.StartsWith(SU) = False And SS.EndsWith(SU) = False Then MsgBox("Non è consentito sostituire il testo selezionato perchè contiene il separatore dei decimali.") : Exit Sub
        End If

        Dim IniSt As String = SS     'Stringa prima della modifica
        Dim IniSp As Int16 = [IS]
        Dim [TO] As String = ""
        Dim STo As String = ""
        Dim Ris1() As String = {}

        ' When the text contains cSmS, only the part on the caret's side is edited. STo keeps the
        ' other part, with cSmS, to join back later, and the length limit drops by its size.
        If SS.Contains(cSmS) Then
            If SS.Length >= (W2 + 1) Then
                e = Nothing
                Exit Sub
            End If

            'Controlla SemiSomma
            InputSemiSomma(e, LS)
            ' InputSemiSomma sets e to Nothing when it has used the key itself.
            If e Is Nothing Then Exit Sub

            Dim WSmS() As String = txtEdit.Text.Split(cSmS)

            If [IS] <= SS.IndexOf(cSmS) Then
                SS = WSmS(0)
                W2 = W2 - WSmS(1).Length
                STo = cSmS & WSmS(1)
            Else
                SS = WSmS(1)
                W2 = W2 - WSmS(0).Length
                STo = WSmS(0) & cSmS
                [IS] = [IS] - WSmS(0).Length - 1
            End If
        End If

        If Not e Is Nothing Then
            LS = Asc(e.KeyChar)
            e.Handled = True
            ' A typed "," counts as ".".
            If LS = 44 Then LS = 46
            D = Chr(LS)
        End If

        If (D = S) And (S = "/") And [IS] = 0 Then Exit Sub

        ' A D of "*" inserts nothing, so only the selected text is removed.
        If D = "*" Then
            [TO] = ""
        Else
            [TO] = D    'Tasto digitato

            'Stringa di partenza da ripristinare se le condizioni non sono soddisfatte
            IniSt = SS : IniSp = [IS]

            ' Characters other than digits, ".", ",", "-" and the cell's separator are dropped.
            If WNumerici.Contains([TO]) = False Then Exit Sub

            'Inserimento del segno (-)
            If [TO] = "-" Then
                ' A minus is allowed only at position 0 and only once; it replaces any selection.
                If [IS] > 0 Then Exit Sub
                If SS.Contains("-") And SU = "" Then Exit Sub
                If SU.Length > 0 Then
                    SS = SS.Replace(SU, "-")
                    SU = ""
                Else
                    SS = "-" & SS
                End If

                [IS] = 1

                GoTo Controllo_Lunghezza
            End If

            'Verifica il separatore
            If [TO] = "." Or S <> "," And [TO] = S Then
                ' A cell without decimals turns the separator away.
                If F = "" Then Exit Sub
                ' Typing the separator just before the one already there only moves the caret past
                ' it.
                If SS.IndexOf(S) = [IS] And SU = "" Then
                    [IS] += 1
                    GoTo Aggiorna
                End If
                ' A second separator is refused unless the selection it replaces contains the
                ' first one.
                If SS.Contains(S) And SU.Contains(S) = False Then Exit Sub
                If SU.Contains(S) Then
                    SS = SS.Replace(SU, S)
                    SU = ""
                    [IS] += 1
                    GoTo Aggiorna
                End If
                If S = "," And ([IS] < SS.Length) Then
                    SS = SS.Insert([IS], S)
                    [IS] += 1
                Else
                    If W2 > 0 Then
                        ' At the end of a text already one character short of the limit, the
                        ' separator is refused, since no digit could follow it.
                        If ([IS] = SS.Length) And (SS.Length = (W2 - 1)) Then Exit Sub
                        If SS.Length >= W2 Then Exit Sub
                    End If

                    SS = SS.Insert([IS], S)
                    [IS] += 1
                    GoTo NonCorretto
                End If
            End If
        End If

        If SS = "" Then
            ' "*" marks the caret while thousand points are regrouped, and is removed just below.
            SS &= [TO] & "*"
        Else
            SS = SS.Substring(0, [IS]) & [TO] & "*" & SS.Substring([IS] + SU.Length)
        End If

        If S = "," Then
            ' Comma cells: old thousand points are removed and RaggruppaNumerico adds them again.
            ' Typing 5 at the end of "1234" gives "12.345*", so the caret ends at 6.
            SS = SS.Replace(".", "")
            WNumerici = SS.Substring(0, 1)
            If WNumerici = "-" Then SS = SS.Substring(1)
            RaggruppaNumerico(SS, ","c)
            If WNumerici = "-" Then SS = "-" & SS
        End If

        If SS = "" Then Exit Sub

        [IS] = SS.IndexOf("*")
        SS = SS.Replace("*", "")

Controllo_Lunghezza:
        If [TO] <> "." Then
            ' An over-length result puts back the text as it was before the key.
            If W2 > 0 And SS.Length > W2 Then
                SS = IniSt : [IS] = IniSp
                GoTo NonCorretto
            End If
        End If
        Ris1 = SS.Split(S)
        ReDim Preserve Ris1(1)
        If Ris1(1) Is Nothing Then Ris1(1) = ""
        ' Too many integer or decimal digits means leaving without writing, so the key, already
        ' marked handled, is lost.
        If Ris1(0).Length > W3 And W3 > 0 Then SS = IniSt : [IS] = IniSp : Exit Sub
        If Ris1(1).Length > W4 And W4 > 0 Then SS = IniSt : [IS] = IniSp : Exit Sub

NonCorretto:
        ' A leading thousand point left by regrouping is removed.
        If S = "," And SS.StartsWith(".") Then SS = SS.Substring(1)

        ' When split at cSmS, writing is put off until the other part has been joined back below.
        If STo.Contains(cSmS) = False Then
            TestoEdit(-1, -1) = SS
            AggiornaCellaNumero(SS)
        End If

Aggiorna:
        If [IS] > -1 Then txtEdit.SelectionStart = [IS]

        If (S <> ",") And (S <> ".") Then Exit Sub

        ' Joins the untouched part back on its side and moves the caret by its length when it was
        ' in front.
        If STo <> "" Then
            If STo.StartsWith(cSmS) Then
                SS = SS & STo
                txtEdit.Text = SS
            Else
                SS = STo & SS
                txtEdit.Text = SS
                [IS] = [IS] + STo.Length
            End If
            AggiornaCellaNumero(SS)
            txtEdit.SelectionStart = [IS]
        End If
    End Sub

    ''' <summary>
    ''' Three modes. With e1, it handles Delete and the clipboard shortcuts and marks them handled.
    ''' With e2, it handles Backspace. With neither, it cleans the expression D: X = -1 removes "r"
    ''' and doubled operators, and X &gt;= 0 checks a single operator D at X against its neighbours.
    ''' </summary>
    Private Sub ControllaEspressione(Optional ByVal X As Int16 = -1, Optional ByRef D As String = "", Optional ByRef e1 As KeyEventArgs = Nothing, Optional ByRef e2 As KeyPressEventArgs = Nothing)
        Dim I As Int16 = txtEdit.SelectionStart
        Dim SS As String = txtEdit.Text
        Dim Ts As String = ""
        Dim W1 As String
        Dim S1, S2, S3 As String
        Dim W4, W5, W6 As Char

        If Not e1 Is Nothing Then
            If e1.KeyCode = Keys.Delete Then
                ' Delete does nothing in date cells, because the text keeps a fixed layout.
                If DatiCella.Contains("¨DATA¨") Then GoTo riesce
                If e1.KeyCode = Keys.Delete And txtEdit.SelectedText = "" Then txtEdit.SelectionLength = 1
                ' In expression cells the selection grows to the left until it meets a digit or
                ' "(".
                If DatiCella.Contains(";E¨") Then
                    'Estende la selezione verso sinistra fino a una cifra o a una parentesi
                    For X = I - 1 To 0 Step -1
                        D = SS.Substring(X, 1)
                        If Char.IsDigit(CChar(D)) Or D = "(" Then Exit For
                        txtEdit.SelectionStart -= 1
                        txtEdit.SelectionLength += 1
                    Next
                End If

                ' The deletion goes through the menu handler, so the cell, undo history and
                ' buttons are updated the same way.
                TagliaToolStripMenuItem_Click(EliminaToolStripMenuItem, Nothing)
            Else
                If e1.Shift And e1.KeyCode = Keys.Delete Or e1.Control And e1.KeyCode = Keys.X Then
                    If I >= SS.Length Then GoTo riesce
                    TagliaToolStripMenuItem_Click(TagliaToolStripMenuItem, Nothing)
                ElseIf e1.Control And (e1.KeyCode = Keys.C Or e1.KeyCode = Keys.Insert) Then
                    If e1.KeyCode = Keys.C Then Control13 = True
                    If txtEdit.SelectedText <> "" Then Clipboard.SetText(txtEdit.SelectedText)
                ElseIf e1.Control And e1.KeyCode = Keys.V Or e1.Shift And e1.KeyCode = Keys.Insert Then
                    TagliaToolStripMenuItem_Click(IncollaToolStripMenuItem, Nothing)
                Else
                    If e1.KeyCode <> Keys.Delete Then Exit Sub

                    If I >= SS.Length Then GoTo riesce

                    If I > 0 Then
                        Dim W2 As String = ""
                        If CellaNumerica(W2) And txtEdit.SelectedText.StartsWith(cSmS) Then txtEdit.SelectionLength = 0 : GoTo riesce
                    End If

                    Ts = txtEdit.Text.Substring(0, I)     'Testo sinistro prima della cancellazione

                    TagliaToolStripMenuItem_Click(EliminaToolStripMenuItem, Nothing)

                    I = txtEdit.SelectionStart
                    SS = txtEdit.Text.Substring(0, I)
                    If Ts.Split(".").Length > SS.Split(".").Length Then txtEdit.SelectionStart = I - 1
                End If
            End If
riesce:
            ' Setting Control13 swallows the control character that Ctrl+X, C or V produces next
            ' in KeyPress.
            If e1.KeyCode = Keys.X Or e1.KeyCode = Keys.C Or e1.KeyCode = Keys.V Then Control13 = True
            e1.Handled = True
        ElseIf Not e2 Is Nothing Then

            ' Only Backspace is handled in this mode.
            If e2.KeyChar <> vbBack Then Exit Sub

            ' In date cells Backspace deletes nothing; it moves the caret left and jumps over a
            ' "/", so caret 3 goes to 1.
            If DatiCella.Split(";")(2).Split("¨")(3) = "DATA" Then
                Dim WT1 As Int16 = Val(DatiCella.Split(";")(2).Split("¨")(1))
                If I = 3 Then I = 2
                If I = 6 Then I = 5
                If I > 6 And WT1 = 4 Then I = 5
                If (I = 7 Or I = 8) And WT1 = 6 Then I = 5

                If I > 0 Then txtEdit.SelectionStart = I - 1
            Else
                ' In text cells Backspace at position 0 does nothing.
                If I = 0 And Not CellaNumerica("") Then GoTo simbolo_non_consentito
                If CellaNumerica("") Then
                    W1 = txtEdit.SelectedText
                    Ts = txtEdit.Text
                    If I = Ts.Length Then
                        ' At the end of the text, a trailing cSmS, "-" or "." is deleted directly.
                        If Ts.EndsWith(cSmS) Or Ts.EndsWith("-") Or Ts.EndsWith(".") Then GoTo mettere_elisione
                    End If

                    If I = 1 And (SS.StartsWith(cSmS) Or SS.StartsWith("-") Or SS.StartsWith(".")) Then GoTo mettere_elisione

                    ' A single selected non-digit other than "0" or "-", such as the separator, is
                    ' kept.
                    If W1.Length = 1 And Val(W1) = 0 And W1 <> "0" And W1 <> "-" Then
                        txtEdit.SelectionLength = 0
                        GoTo simbolo_non_consentito
                    End If

                    W1 = txtEdit.Text
                    If I > 0 Then W1 = W1.Substring(I - 1, 1)

                    ' With no selection and a non-digit before the caret, the caret jumps over it.
                    ' In "1.234" with the caret at 2, it moves to 1 and nothing is deleted.
                    If txtEdit.SelectionLength = 0 And Val(W1) = 0 And W1 <> "0" Then
                        txtEdit.SelectionStart = I - 1
                        GoTo simbolo_non_consentito
                    End If

                    Ts = Ts.Substring(0, I)     'Testo sinistro prima della cancellazione
                End If

mettere_elisione:
                ' The character before the caret is selected and deleted through the menu handler.
                ' If a "." left of the caret went with it, the caret moves one more place left. Ts
                ' is empty outside numeric cells, so this only happens there.
                If txtEdit.SelectedText = "" Then txtEdit.SelectionStart = I - 1 : txtEdit.SelectionLength = 1
                TagliaToolStripMenuItem_Click(EliminaToolStripMenuItem, e2)

                I = txtEdit.SelectionStart
                SS = txtEdit.Text.Substring(0, I)
                If Ts.Split(".").Length > SS.Split(".").Length Then txtEdit.SelectionStart = I - 1
            End If

simbolo_non_consentito:
            e2.Handled = True
        Else
            ' S1 holds the word operators, S2 the short ones, S3 the characters of a number.
            S1 = "astc"               'Operatori verbali
            S2 = "+-x/^"              'Operatori brevi
            S3 = "0123456789."

            If X = -1 Then
coper:
                'Elimina "r" e operatori non consentiti nella sequenza
                For X = 1 To D.Length - 2
                    W4 = D.Substring(X, 1)
                    W5 = D.Substring(X - 1, 1)
                    W6 = D.Substring(X + 1, 1)
                    ' After each removal the scan starts again from the beginning. "3++4" becomes
                    ' "3+4", and an "r" without digits on both sides is removed.
                    If W4 = "r" And Not Char.IsDigit(W5) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                    If W4 = "r" And Not Char.IsDigit(W6) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                    If S1.Contains(W5) And (S2.Contains(W4) Or S1.Contains(W4)) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                    If S2.Contains(W5) And S2.Contains(W4) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                    If S1.Contains(W4) And (S2.Contains(W6) Or S1.Contains(W6)) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                    If S2.Contains(W4) And S2.Contains(W6) Then D = D.Substring(0, X) & D.Substring(X + 1) : GoTo coper
                Next

                ' On the first pass the characters on both sides of the selection join D, and the
                ' selection widens by one each way (at the start of the text only to the right) so
                ' the paste replaces them with the checked sequence. SS is cleared, so the next pass
                ' ends here.
                If SS = "" Then Exit Sub
                ' The characters just outside the selection are added to D and the selection, so
                ' the paste replaces them together with the checked text.
                Ts = SS.Substring(0, I)
                SS = SS.Substring(I + txtEdit.SelectedText.Length)
                If SS <> "" Then D &= SS.Substring(0, 1)
                If I > 0 Then D = Ts.Substring(Ts.Length - 1) & D 'Aggiunge l'ultimo carattere a sinistra
                If I > 0 Then txtEdit.SelectionStart = I - 1 : txtEdit.SelectionLength += 1
                txtEdit.SelectionLength += 1
                SS = ""
                GoTo coper
            End If

            If Char.IsDigit(CChar(D)) Then Exit Sub
            D = D.ToLower

            If D = " " Then
                D = ""
            ElseIf D = "," Then
                D = "."
            ElseIf D = "*" Then
                D = "x"
            ElseIf D = ":" Then
                D = "/"
            End If

            S1 = "astc+-x/.^r"
            ' "r" and "^" cannot start an expression.
            If X = 0 And (D = "r" Or D = "^") Then D = ""
            ' Characters that are not operators are dropped.
            If D <> "" And S1.Contains(D) Then SS = SS.Insert(X, D) Else D = ""

            If X = 0 Then Exit Sub
            S1 = "astc"
            S2 = "+-x/"

            W4 = SS.Substring(X - 1, 1)
            If Char.IsDigit(CChar(D)) Or D = "." Then Exit Sub

            'Controllo a sinistra
            If Char.IsDigit(W4) = False Then
                ' A "^" or "r" after a non-digit is removed. A "." before it jumps to the
                ' right-hand check.
                If D = "^" Or D = "r" Then
                    If W4 = "." Then GoTo Destra
                    SS = SS.Insert(X, "*")
                    SS = SS.Replace("*" & D, "")
                    D = ""
                    Exit Sub
                End If

                If D = "" Or S1.Contains(D) And S2.Contains(W4) Then GoTo Destra

                ' A word operator after a short one is kept. Otherwise the operator before X is
                ' removed and X moves back one.
                SS = SS.Insert(X - 1, "*")
                SS = SS.Replace("*" & W4, "")
                X -= 1
            End If
Destra:
            'Controllo a destra
            If X >= SS.Length - 1 Then Exit Sub
            W4 = SS.Substring(X + 1, 1)
            If D = "" Then W4 = SS.Substring(X, 1)

            ' Right-hand check: a non-digit after the new operator is removed in the same way,
            ' using the "*" marker to delete one character.
            If Char.IsDigit(W4) = False Then
                If D = "^" Or D = "r" Then
                    If W4 = "." Then GoTo Aggiorna_Testo
                    SS = SS.Insert(X, "*")
                    SS = SS.Replace("*" & D, "")
                    D = ""
                    Exit Sub
                End If

                If D = "" Then SS = SS.Insert(X, "*") Else SS = SS.Insert(X + 1, "*")
            End If

            SS = SS.Replace("*" & W4, "")
Aggiorna_Testo:
            ' The checked text goes back into txtEdit with the caret at X, and D is cleared, so
            ' callers see that it has been used.
            TestoEdit(-1, -1) = SS

            txtEdit.SelectionStart = X

            D = ""
        End If
    End Sub

    'Raggruppa le migliaia con il punto
    Private Sub RaggruppaNumerico(ByRef A As String, Optional ByVal PV As Char = ","c)
        ' Adds a "." every three digits of the integer part, counting from the right. "*" caret
        ' markers are not counted, and dots are removed from the decimal part. "1234567,5" becomes
        ' "1.234.567,5".
        Dim WA() As String = A.Split(PV)
        ReDim Preserve WA(1)
        Dim Intero As String = WA(0)
        Dim Decimali As String = WA(1)
        Dim N As Int16 = 0
        If Decimali <> "" Then Decimali = Decimali.Replace(".", "")
        If PV = "," Then
            For I As Int16 = Intero.Length - 1 To 0 Step -1
                If Intero.Substring(I, 1) = "*" Then Continue For
                N += 1
                If N = 3 Then
                    Intero = Intero.Insert(I, ".")
                    N = 0
                End If
            Next
            ' With a multiple of three digits, such as "123456", a point is inserted before the
            ' first digit and removed here.
            If Intero.StartsWith(".") Then Intero = Intero.Substring(1)
        End If
        A = Intero
        If Decimali <> "" Then A = Intero & PV & Decimali
    End Sub

    ''' <summary>
    ''' Edits text that contains the cSmS separator. K is 8 for Backspace and 46 for Delete; any
    ''' other value is taken as a typed character code. Backspace right after, or Delete right
    ''' before, the separator only moves the caret past it. Other edits rebuild the text around a
    ''' "*" marker, and e is set to Nothing to show the key has been used.
    ''' </summary>
    Private Sub InputSemiSomma(ByRef e As KeyPressEventArgs, Optional ByRef K As Int16 = 0)
        Dim Car As String = ""
        Dim Validi As String = "0123456789.,"
        Dim Sep As String = cSmS
        Dim X As Int16 = txtEdit.SelectionStart
        Dim SS As String = txtEdit.Text
        Dim SU As String = txtEdit.SelectedText
        X = txtEdit.SelectionStart
        ' Selections that include the separator are left to the caller.
        If SU.Contains(Sep) Then Exit Sub
        If K = 8 Or K = 46 Then
            ' Backspace on a selection is treated as Delete.
            If K = 8 And SU <> "" Then K = 46
            If K = 8 And (X > 0 AndAlso SS.Substring(X - 1, 1) = Sep) Then
                txtEdit.SelectionStart = X - 1
                Exit Sub
            End If
            If K = 46 And SS <> "" AndAlso SS.Substring(X, 1) = Sep Then
                txtEdit.SelectionStart = X + 1
                Exit Sub
            End If
            If K = 8 Then X -= 1
            If SS <> "" Then
                Car = "*"
                If SU = "" And X < SS.Length Then SU = SS.Substring(X, 1)
            End If
        Else
            Car = Chr(K)
            ' Typed characters other than digits, "." and "," are returned to the caller unused.
            If Not Validi.Contains(Car) Then Exit Sub
        End If

        If Car = "*" Then Car = ""
        SS = SS.Substring(0, X) & Car & "*" & SS.Substring(X + SU.Length)
        If SS = "" Then Exit Sub
        X = SS.IndexOf("*")
        SS = SS.Replace("*", "")
        txtEdit.Text = SS
        txtEdit.SelectionStart = X
        e = Nothing
    End Sub

    ''' <summary>
    ''' Adds an empty row under the last one once the row has some content. It runs only when
    ''' AggiungeRigo is set and the cursor is on the last row. Image columns and columns outside
    ''' ECelle(1) and ECelle(2) don't count.
    ''' </summary>
    Private Sub AggiungeInCoda()
        If Not AggiungeRigo Then Exit Sub
        Dim R As Int16 = GrigliaEdit.RowCount - 1
        If GrigliaEdit.CurrentCell.RowIndex < R Then Exit Sub
        Dim C As Int16
        Dim C1 As Int16 = 0
        Dim C2 As Int16 = GrigliaEdit.ColumnCount - 1
        If Not ECelle Is Nothing Then
            C1 = ECelle(1)
            C2 = ECelle(2)
        End If
        For C = C1 To C2
            If TypeOf GrigliaEdit.Columns(C) Is DataGridViewImageColumn Then Continue For
            If GrigliaEdit.Item(C, R).Value <> "" Then Exit For
        Next
        ' The loop ends early only on a column with content, so C stays at or below C2 only then.
        If Not C > C2 Then GrigliaEdit.Rows.Add()
    End Sub
#End Region

#Region "Posizionamento"
    ''' <summary>
    ''' Matches txtEdit's font and height to a grid cell or a Label. Label1 shows the text in that
    ''' font, and its height is used as the text height. For a label, the form is also placed 1
    ''' pixel inside it and made 2 pixels smaller.
    ''' </summary>
    Public Sub PosizionaTextBox(ByVal txt As Object, Optional ByVal H As Int16 = 0)
        Dim Testo As String = ""
        Dim Fnt As Font = Nothing
        Dim Alt, T As Int16
        If TypeOf txt Is DataGridViewCell Then
            Dim Cella As DataGridViewCell = txt
            Fnt = Cella.InheritedStyle.Font
            Testo = Cella.Value
            If Not txtFont Is Nothing Then Fnt = txtFont
        End If
        If TypeOf txt Is Label Then
            lbEdit = txt
            Fnt = lbEdit.Font
            TestoEdit(-1, -1) = lbEdit.Text
            H = lbEdit.Height
            wLabel = lbEdit.Width - 2
        End If
        txtEdit.Font = Fnt
        Label1.Text = Testo
        Label1.Font = Fnt
        Alt = Label1.Height
        ' The text height is raised by 1 when its parity differs from the form's, so the vertical
        ' gap splits evenly. Height 15 in a form 24 high becomes 16, the box is 20 high and sits
        ' at 2.
        If Alt Mod 2 > 0 And Me.Height Mod 2 = 0 Or Alt Mod 2 = 0 And Me.Height Mod 2 > 0 Then Alt += 1
        txtEdit.Height = Alt + 4
        If Not lbEdit Is Nothing Then
            Location = New Point(lbEdit.Location.X + 1, lbEdit.Location.Y + 1)
            Me.Size = CType(New Point(lbEdit.Size.Width - 2, lbEdit.Size.Height - 2), System.Drawing.Size)
        End If
        ' The division gives a Double, which is rounded into the Int16. A box taller than the form
        ' is placed at 0.
        T = (Me.Height - txtEdit.Height) / 2
        If T < 0 Then T = 0
        txtEdit.Top = T
    End Sub

    Private Sub frmEdit_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        Stop
    End Sub

    ''' <summary>
    ''' Mouse-down and mouse-move move the form by the pointer's movement from its first position.
    ''' </summary>
    Private Sub lbTitolo_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        isDragging = True
        currentX = e.X
        currentY = e.Y
    End Sub

    Private Sub lbTitolo_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        If isDragging Then
            Me.Top = Me.Top + (e.Y - currentY)
            Me.Left = Me.Left + (e.X - currentX)
        End If
    End Sub

    Private Sub lbTitolo_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        isDragging = False
    End Sub

    Private Sub frmEdit_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' pnlHelp.Top of -32768 is the marker that stops automatic layout. Otherwise each paint
        ' sets the panel on the right edge, 2 pixels past the top and bottom, and anchored to
        ' follow resizing.
        If pnlHelp.Top = -32768 Then Exit Sub
        With pnlHelp
            .Left = ClientSize.Width - (pnlHelp.Width - 2)
            .Top = -2
            .Height = ClientSize.Height + 4
            .Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Right
        End With
    End Sub
#End Region

#Region "Formattazione stringhe"
    ''' <summary>
    ''' Puts one space after each comma and full stop in cell (C, R) and removes any space before
    ''' them and any double spaces. "a ,b.c" becomes "a, b. c". An empty or blank cell is left as it
    ''' is.
    ''' </summary>
    Public Sub AggiustaStringhe(ByVal Grd As DataGridView, ByVal R As Int16, ByVal C As Int16, ByVal C1 As Int16, ByVal C2 As Int16)
        Dim S As String = Grd.Item(C, R).Value
        S = S.Trim
        If S.Length = 0 Then Exit Sub
        S = S.Replace(",", ", ")
        S = S.Replace(".", ". ")
        S = Replace(S, " ,", ", ")
        S = Replace(S, " .", ". ")
        S = Replace(S, ",  ", ", ")
        S = Replace(S, ".  ", ". ")
        S = Regex.Replace(S, "\s+", " ")
        Grd.Item(C, R).Value = S
    End Sub

    ''' <summary>
    ''' A becomes "" unless S has 16 characters, with letters at 0 to 5, 8, 11 and 15 and digits
    ''' at the other positions from 6 onward.
    ''' </summary>
    Public Sub VerificaCodiceFiscale(ByRef A As String)
        Dim S As String = A
        ' A is cleared first, so every early exit returns an empty string.
        A = ""
        If S Is Nothing OrElse S.Length <> 16 Then Exit Sub
        For I As Int16 = 0 To 5
            If Not Char.IsLetter(S(I)) Then Exit Sub
        Next
        For I As Int16 = 6 To S.Length - 1
            Dim Ch As Char = S.Substring(I, 1)
            Select Case I
                Case 8, 11, 15
                    If Not Char.IsLetter(Ch) Then Exit Sub
                Case Else
                    If Not Char.IsDigit(Ch) Then Exit Sub
            End Select
        Next
        A = S
    End Sub

    ''' <summary>
    ''' Tidies an address: spacing after punctuation, a capital at the start of each word and after
    ''' the first apostrophe, ", snc" for a trailing "Snc", and standard forms for common
    ''' abbreviations. For example "via roma,10" becomes "Via Roma, 10".
    ''' </summary>
    Public Sub FormattaIndirizzo(ByRef A As String)
        If A = "" Then Exit Sub
        A = Replace(A, ".", ". ")
        A = Replace(A, ",", ", ")
        A = Replace(A, "' ", "'")
        A = Regex.Replace(A, "\s+", " ")
        A = Replace(A, " ,", ", ")
        A = Replace(A, " .", ". ")
        ' Everything but the first character is put in lower case before InizialiMaiuscole
        ' capitalises each word.
        A = A.Substring(0, 1).ToUpper & A.Substring(1).ToLower
        InizialiMaiuscole(A)
        If A.EndsWith(" Snc") Then A = A.Substring(0, A.Length - 4) & ", snc"
        A = Regex.Replace(A, ",+", ",")
        Dim I As Int16 = A.IndexOf("'")
        If I > -1 And I < A.Length - 2 Then A = A.Substring(0, I + 1) & A.Substring(I + 1, 1).ToUpper & A.Substring(I + 2)

        'Abbreviazioni: l'ultimo elemento di ogni riga è la forma sostitutiva
        Dim Abbr(15) As String
        ' Row 0 is empty, and the loop starts at 1.
        Abbr(0) = ""
        Abbr(1) = "contrada,cda,c. da,c da,c/da,C.da"
        Abbr(2) = "cso,c. so,c/so,c so,Corso"
        Abbr(3) = "fraz,fraz.,fne,f. ne,f/ne,f ne,Frazione"
        Abbr(4) = "fra. ne,fra/ne,fra ne,Frazione"
        Abbr(5) = "fraz. ne,fraz/ne,fraz ne,Frazione"
        Abbr(6) = "l. go,l/go,l go,Largo"
        Abbr(7) = "ltà,l. tà,l/tà,l tà,Loc."
        Abbr(8) = "lta,l. ta,l/ta,l ta,Loc."
        Abbr(9) = "lta',l. ta',l/ta',l ta',Loc."
        Abbr(10) = "pza,p. za,p/za,p za,Piazza"
        Abbr(11) = "pzza,p. zza,p/zza,p zza,Piazza"
        Abbr(12) = "ple,p. le,p/le,p le,P.le"
        Abbr(13) = "vle,v. le,v/le,v le,V.le"
        Abbr(14) = "vicle,vic. le,vic/le,vic le,Vicinale"
        Abbr(15) = "f lli,f. lli,F.lli"

        For J As Int16 = 1 To Abbr.Length - 1
            Dim WA() As String = Abbr(J).Split(",")
            ' The first variant of a row found is replaced by the row's last item. Matching is
            ' done in lower case with a leading space and no letter after it, so a match is a
            ' whole word or words. Only the last occurrence is replaced, and only one per row.
            Dim Sost As String = " " & WA(WA.Length - 1)
            For I = 0 To WA.Length - 1
                Dim Cerca As String = " " & WA(I)
                ' The position comes from a lower-case copy and is used on A, so matching ignores
                ' case while the replacement keeps A's own text around it.
                Dim Trovati As MatchCollection = Regex.Matches(A.ToLower, Regex.Escape(Cerca) & "(?!\p{L})")
                If Trovati.Count = 0 Then Continue For
                Dim P As Int16 = Trovati(Trovati.Count - 1).Index
                A = A.Substring(0, P) & Sost & A.Substring(P + Cerca.Length)
                Exit For
            Next
        Next
        ' Case-insensitive replace of every word "fraz", done only when "Frazione" is not present.
        If Not A.Contains("Frazione") Then A = Regex.Replace(A, "(?<!\p{L})fraz(?!\p{L})", "Frazione", RegexOptions.IgnoreCase)
    End Sub

    ''' <summary>
    ''' Gives each word a capital first letter and the rest in lower case. A single-letter word is
    ''' just upper-cased. It also collapses spaces and repeated apostrophes and capitalises after
    ''' each apostrophe, so "dell' ANNO  nuovo" becomes "Dell'Anno Nuovo". Nothing gives "".
    ''' </summary>
    Public Sub InizialiMaiuscole(ByRef A As String)
        If A Is Nothing Then A = ""
        A = Regex.Replace(A, "\s+", " ").Trim
        A = Regex.Replace(A, "'+", "'").Trim
        A = A.Replace("' ", "'")
        ' A leading apostrophe is removed, so the split below does not give an empty first part.
        If A.StartsWith("'") Then A = A.Substring(1)
        If A = "" Then Exit Sub
        Dim WA() As String = A.Trim.Split()
        A = ""
        Dim Parola As String
        For I As Int16 = 0 To WA.Length - 1
            Parola = WA(I)
            If Parola.Length = 1 Then
                Parola = Parola.ToUpper
            Else
                Parola = Parola.Substring(0, 1).ToUpper & Parola.Substring(1).ToLower
            End If
            A = A & " " & Parola
        Next
        A = A.Trim
        WA = A.Trim.Split("'")
        A = WA(0)
        For I As Int16 = 1 To WA.Length - 1
            Dim Parte As String = WA(I)
            ' Parts of one character after an apostrophe are left unchanged.
            If Parte.Length > 1 Then Parte = Parte.Substring(0, 1).ToUpper & Parte.Substring(1)
            A = A & "'" & Parte
        Next
    End Sub
#End Region

#Region "Input Data"
    ''' <summary>
    ''' Overwrites one digit of a dd/mm/yyyy text at the caret and corrects the result. It moves the
    ''' caret past slashes and fixed parts, and writes to the current grid cell. A digit or a space
    ''' in an empty cell starts from DataDefault.
    ''' </summary>
    Private Sub InputData(ByRef e As KeyPressEventArgs)
        Dim K As Char = e.KeyChar
        Dim SS As String = txtEdit.Text
        Dim Tp As String = ""
        Dim Coda As String = "00"
        Dim Lung As Int16
        If K = " "c And SS = "" Then
        Else
            If Not Char.IsDigit(K) Then Exit Sub
            Tp = DatiCella.Split(";")(2).Split("¨")(1)
            ' A two-digit part 1 uses its first digit as the length code.
            If Val(Tp) > 10 Then
                Coda = Tp.Substring(1)
                Tp = Tp.Substring(0, 1)
            End If
            Coda = ""
            Lung = Val(Tp)
            ' Only the text before the first space is edited.
            SS = SS.Split()(0)
        End If

        Dim WD() As String = SS.Split("/")
        Dim Pos As Int16 = txtEdit.SelectionStart
        Dim Parte As Int16 = 2
        If SS = "" Then
            Pos = 1
            ' The first digit of an empty cell is the day's tens, so 4 to 9 become 3, and a space
            ' gives 0 with the caret at 0.
            If Val(K) > 3 Then
                K = "3"c
            ElseIf K = " "c Then
                K = "0"c
                Pos = 0
            End If
            Tp = DataDefault
            If Tp.Length > 1 Then Tp = K & Tp.Substring(1)
        Else
            ' With length code 4 the year cannot be typed, and with 6 neither can positions 5 to
            ' 7, the slash and the century.
            If Lung = 4 And Pos > 4 Then Exit Sub
            If Lung = 6 And Pos > 4 And Pos < 8 Then Exit Sub
            ' Caret 0 to 2 is the day, 3 and 4 the month, and 6 on the year. Pos becomes the index
            ' inside that part, and the character there is replaced.
            If Pos < 5 Then Parte = 1
            If Pos < 3 Then Parte = 0
            If Parte = 1 Then
                If Pos = 3 Then Pos = 0 Else Pos = 1
            End If
            If Parte = 2 Then Pos -= 6
            Tp = WD(Parte)
            Tp = Tp.Substring(0, Pos)
            If Pos < WD(Parte).Length - 1 Then Coda = WD(Parte).Substring(Pos + 1)
            WD(Parte) = Tp & K & Coda
            ' A year longer than four digits is refused.
            If WD(2).Length > 4 Then Exit Sub
            Pos += 1
            If Parte = 0 And Pos = 2 Then Pos = 3
            If Parte = 1 Then
                ' Worked case: typing 4 at caret 3 turns month 01 into 41, which is clamped to 12.
                ' The caret moves to 4.
                If Pos = 1 Then Pos += 3
                If Pos = 2 Then
                    If Lung = 4 Or Lung = 8 Then
                        Pos = 6
                    ElseIf Lung = 6 Then
                        Pos = 8
                    End If
                End If
            End If
            If Parte = 2 Then Pos += 6
            ' Month 0 or day 0 becomes 01. Days over the month's length are cut, and February
            ' allows 29 in any year divisible by 4.
            If Val(WD(1)) > 12 Then WD(1) = "12"
            If Val(WD(1)) = 0 Then WD(1) = "01"
            If Val(WD(0)) = 0 Then WD(0) = "01"
            Select Case Val(WD(1))
                Case 2
                    If Val(WD(2)) Mod 4 = 0 Then
                        If Val(WD(0)) > 29 Or Val(WD(0)) < 0 Then WD(0) = "29"
                    Else
                        If Val(WD(0)) > 28 Then WD(0) = "28"
                    End If
                Case 11, 4, 6, 9
                    If Val(WD(0)) > 30 Then WD(0) = "30"
                Case Else
                    If Val(WD(0)) > 31 Then WD(0) = "31"
            End Select
            Tp = WD(0) & "/" & WD(1) & "/" & WD(2)
        End If

        TestoEdit(-1, -1) = Tp
        txtEdit.SelectionStart = Pos
        ' The cell is written and reported as -32768 only when the text changed.
        If Tp <> GrigliaEdit.CurrentCell.Value Then
            If Not btnSalva Is Nothing Then btnSalva.Enabled = True
            If Not btnAnnulla Is Nothing Then btnAnnulla.Enabled = True
            GrigliaEdit.CurrentCell.Value = Tp
            If Not GestioneCelle Is Nothing Then
                Pos = Short.MinValue
                GestioneCelle.DynamicInvoke(Pos, Pos)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Checks date text T and rewrites it as dd/mm/yyyy, or clears it and shows a message. It needs
    ''' three parts, month 1 to 12 and day 1 or more. Days past the end of the month are cut.
    ''' </summary>
    Public Sub ControlloData(ByRef T As String)
        If T = "" Then GoTo DataErrata
        T = Regex.Replace(T, "\s+", " ")
        T = Regex.Replace(T, "[\s-.,_|\\]", "/")
        Dim WD() As String = T.Split("/")
        If WD.Length <> 3 Then GoTo DataErrata
        Dim G As Int16 = Val(WD(0))
        Dim M As Int16 = Val(WD(1))
        If M < 1 Or M > 12 Or G < 1 Then GoTo DataErrata
        Dim A As String = WD(2).Trim
        ' A three-digit year starting with 9 gets a leading 1, any other a leading 2. A two-digit
        ' year 98 becomes 1998 and 07 becomes 2007.
        If A.Length = 3 Then
            If A.StartsWith("9") Then A = "1" & A Else A = "2" & A
        End If
        If A.Length = 2 Then
            If Val(A.Substring(0, 1)) > 2 Then A = "19" & A Else A = "20" & A
        End If
        If A.Length < 4 Then GoTo DataErrata
        ' After expansion, only years starting with 19 or 2 are accepted.
        If Not A.StartsWith("19") And Not A.StartsWith("2") Then GoTo DataErrata
        Select Case M
            Case 2
                If Val(WD(2)) Mod 4 = 0 Then
                    If G > 29 Then G = 29
                Else
                    If G > 28 Then G = 28
                End If
            Case 4, 6, 9, 11
                If G > 30 Then G = 30
            Case Else
                If G > 31 Then G = 31
        End Select
        T = G.ToString("00") & "/" & M.ToString("00") & "/" & Val(A).ToString("0000")
        Exit Sub
DataErrata:
        T = ""
        MsgBox("Data non corretta.")
    End Sub

    Private Sub lbQuestion_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lbQuestion.Click
        If Not GestioneCelle Is Nothing Then
            Dim P As Int16 = -4
            GestioneCelle.DynamicInvoke(P, P)
        End If
    End Sub

    ''' <summary>
    ''' Shared check of a dd/mm/yyyy text, where empty or zero parts become "00". With Flag True, T
    ''' comes back with month and day cut to range, so day 31 in month 4 becomes 30. With Flag
    ''' False, T becomes an error message. When nothing needs correcting, T is returned unchanged.
    ''' </summary>
    Public Shared Sub ControlloData2(ByRef T As String, Optional ByVal Flag As Boolean = False)
        Dim WD() As String = T.Split("/")
        ReDim Preserve WD(2)
        Dim G As String = WD(0)
        Dim M As String = WD(1)
        Dim A As String = WD(2)
        Dim Orig As String = T
        If Val(WD(0)) = 0 Then WD(0) = "00"
        If Val(WD(1)) = 0 Then WD(1) = "00"
        If Val(WD(2)) = 0 Then WD(2) = "00"
        ' The day message is the default. It counts only once "GG" has been replaced, which is how
        ' the end test below tells whether anything was wrong.
        T = "Il numero ""GIORNI"" relativo al mese assegnato è > di GG"
        If Val(M) > 12 Then
            T = "Il numero ""MESI"" è > di 12"
            WD(1) = "12"
            ' Without Flag, a month over 12 returns at once with its own message.
            If Not Flag Then GoTo Risultato
        End If
        Select Case Val(M)
            Case 2
                If CDbl(A) Mod 4 = 0 Then
                    If Val(G) > 29 Or Val(G) < 0 Then T = T.Replace("GG", "29") : WD(0) = "29"
                Else
                    If Val(G) > 28 Then T = T.Replace("GG", "28") : WD(0) = "28"
                End If
            Case 11, 4, 6, 9
                If Val(G) > 30 Then T = T.Replace("GG", "30") : WD(0) = "30"
            Case Else
                If Val(G) > 31 Then T = T.Replace("GG", "31") : WD(0) = "31"
        End Select
        If T.EndsWith("GG") Then
            T = Orig
            Exit Sub
        End If
Risultato:
        If Flag Then T = WD(0) & "/" & WD(1) & "/" & WD(2) Else T = "Data non corretta" & vbCrLf & T
    End Sub

    Private Sub lbNoEdit_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim C As Int16 = -10
        Dim R As Int16 = GrigliaEdit.CurrentCell.RowIndex
        If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(C, R)
    End Sub

    Private Sub lbNoEdit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim C As Int16 = -5
        If GrigliaEdit Is Nothing Then Exit Sub
        Dim R As Int16 = GrigliaEdit.CurrentCell.RowIndex
        If e.Button = MouseButtons.Right Then C = -6
        If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(C, R)
    End Sub
#End Region

#Region "Mouse e Appunti"
    ''' <summary>
    ''' Keeps the context menu in step with the selection. Copy needs selected text, and cut and
    ''' delete also need SoloLet to be off.
    ''' </summary>
    Private Sub txtEdit_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEdit.MouseUp
        Dim Bl As Boolean = (txtEdit.SelectedText <> "")
        CopiaToolStripMenuItem.Enabled = Bl
        If SoloLet Then Bl = False
        TagliaToolStripMenuItem.Enabled = Bl
        EliminaToolStripMenuItem.Enabled = Bl

        'Nelle date la selezione parziale diventa selezione totale
        If DatiCella.Contains("¨DATA¨") And txtEdit.SelectionLength > 0 Then txtEdit.SelectionStart = 0 : txtEdit.SelectionLength = txtEdit.Text.Length
    End Sub

    Private Sub txtEdit_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtEdit.KeyUp
        ' Brings the form to the front and refreshes the menu after keyboard selection, by calling
        ' the mouse-up handler with no arguments.
        BringToFront()
        txtEdit_MouseUp(Nothing, Nothing)
    End Sub

    ''' <summary>
    ''' Checks a delete (Tp 0) or a paste (Tp 1) against field 2. D is the text with the selection
    ''' removed, SelT the selected text, and C1 = 0 lets a lone separator move the caret. Tp comes
    ''' back -1 to cancel, or -2 when txtEdit already holds a numeric paste. Otherwise the clipboard
    ''' is replaced by the allowed characters.
    ''' </summary>
    Private Sub ControlloClipBoard(ByRef D As String, ByRef Tp As Int16, ByVal SelT As String, Optional ByVal C1 As Int16 = 0)
        If SoloLet Or txtEdit.ReadOnly Then Tp = -1 : Exit Sub

        Dim CO() As String = DatiCella.Split(";")(2).Split("¨")
        Dim W2 As String = ""
        Dim W3 As Int16 = -1
        Dim SD As String = CO(3)
        Dim DS As String = ""
        If CO(1).Contains(".") Then DS = CO(1).Split(".")(1)

        Dim WO As Int16 = Val(CO(0))    'Lunghezza
        Dim WI As Int16 = Val(CO(1).Split(".")(0))   'Lunghezza intera
        Dim WU As Int16 = 0   'Lunghezza decimale
        Dim WC As Int16 = Val(CO(2))    'Arrotondamento

        If CO(1).Contains(".") Then WU = Val(CO(1).Split(".")(1))

        ' The same "?" rules as InputNumerico: nDEuro gives the decimals, and with "," separators
        ' also the rounding.
        If DS = "?" Then WU = nDEuro : WI = WO - WU - 1
        If CO(2) = "?" And CO(3) = "," Then WC = nDEuro
        ' Deletion in text cells needs no check.
        If Tp = 0 And Val(CO(0)) = 0 Then Exit Sub
        If Tp = 1 Then DS = Clipboard.GetText

        If Tp = 1 And CO(3) = "DATA" Then
            ' A date can be pasted only into an empty field. It must pass ControlloData. Length
            ' code 4 puts the current year in place of the year, and 6 puts the current century in
            ' place of the century.
            If D <> "" Then Tp = -1 : Exit Sub

            ControlloData(DS)
            If DS = "" Then Tp = -1 : Exit Sub

            If Val(CO(1)) = 4 Then DS = DS.Substring(0, 6) & AnnoCorrente
            If Val(CO(1)) = 6 Then DS = DS.Substring(0, 6) & AnnoCorrente.Substring(0, 2) & DS.Substring(DS.Length - 2)
            W2 = DS
        Else
            If Tp = 0 And Val(CO(0)) <> 0 Then
                If D = "" Then Exit Sub
                ' Numeric delete: a selection with the separator may only be cut from either end
                ' of the text.
                If SelT.Length > 1 And SelT.Contains(SD) Then
                    If txtEdit.Text.StartsWith(SelT) = False And txtEdit.Text.EndsWith(SelT) = False Then MsgBox("Non è consentito eliminare il testo selezionato perchè contiene il separatore dei decimali.") : Tp = -1 : Exit Sub
                End If

                W3 = txtEdit.SelectionStart
                If W3 > 1 And W3 < txtEdit.Text.Length Then
                    ' Deleting just the separator or a thousand point deletes nothing. The
                    ' selection is cleared and the operation is cancelled.
                    If SelT = SD Or SelT = "." And W3 > 0 Then
                        Dim WT As String = txtEdit.Text
                        If W3 = 0 Then W3 = 1
                        If InStr(W3, WT, SelT) = W3 + 1 Then txtEdit.SelectionStart = (W3 + 1)
                        txtEdit.SelectionLength = 0
                        Tp = -1
                        Exit Sub
                    End If
                End If

                ' Only comma cells get the rebuild below; others delete without further checks.
                If SD <> "," Then Exit Sub

                Dim WO1() As String = D.Split(CChar(SD))
                Dim C1a As String = ""
                ReDim Preserve WO1(1)

                If SD = "," Then
                    If SelT = SD Or SelT = "." Then
                        If C1 = 0 Then txtEdit.SelectionStart = txtEdit.SelectionStart + 1
                        txtEdit.SelectionLength = 0
                        Tp = -1
                        Exit Sub
                    End If

                    If txtEdit.SelectionStart = 0 Then
                        C1a = WO1(0)
                        If C1a.StartsWith(".") Then C1a = C1a.Substring(1)
                    End If

                    D = WO1(0).Replace(".", "")
                    D = Formatta(Val(D), "", "")

                    If Not WO1(1) Is Nothing Then WO1(1) = "," & WO1(1) Else WO1(1) = ""
                    If C1a <> "" Then C1a &= WO1(1)

                    'Ricostruisce l'espressione
                    D = D.Split(",")(0) & WO1(1)

                    SD = D
                    CompattaLire(D)
                    D = Formatta(Val(D), "", "")
                Else
                    If WO1(0).Length > WI And WI > 0 Then D = D.Insert(WI, SD)

                    W2 = New String("0"c, WC)
                    SD = D
                    D = Val(D).ToString("0." & W2, nfi)
                End If

                If C1a = "" Then C1a = SD

                W3 = txtEdit.SelectionStart
                txtEdit.Text = C1a
                txtEdit.SelectionStart = W3
                txtEdit.SelectionLength = 0
                Exit Sub
            End If

            ' Pasted line breaks become single "¶" marks and runs of tabs or spaces become one
            ' space. Enter mode 0 turns the marks into spaces, and grids with mode 2 back into
            ' CRLF.
            DS = DS.Replace(vbCrLf, "¶")
            DS = Regex.Replace(DS, "¶+", "¶")
            DS = Regex.Replace(DS, "\t+", " ")     'Elimina tab
            DS = Regex.Replace(DS, "\s+", " ")

            If carInvio = 0 Then DS = DS.Replace("¶", " ")
            If Not GrigliaEdit Is Nothing AndAlso carInvio = 2 Then DS = DS.Replace("¶", vbCrLf)

            Dim Segno As String
            If Val(CO(0)) <> 0 Then
                'Incolla in una cella numerica
                Segno = CO(0).Substring(0, 1)

                ' A minus is kept only when the cell allows a sign and the clipboard text starts
                ' with one.
                If Segno = "-" Then CO(0) = CO(0).Substring(1) Else Segno = ""
                If Segno = "-" Then
                    If DS.StartsWith("-") Then DS = DS.Substring(1) Else Segno = ""
                End If

                ' Both "." and "," count as decimal points for "." and "," cells, so "1,234.5"
                ' reads as "1.234.5".
                If SD = "." Or SD = "," Then
                    SD = "."
                    DS = DS.Replace(",", SD)
                Else
                    DS = DS.Replace(".", SD)
                End If

                W2 = D
                D = ""
                ' The last separator splits integer from decimals. Earlier ones are removed, and
                ' non-digits are stripped from both parts, so the example gives "1234" and "5".
                W3 = DS.LastIndexOf(SD)
                If W3 > -1 Then
                    D = DS.Substring(W3 + 1)      'Parte decimale
                    DS = DS.Substring(0, W3)
                    DS = DS.Replace(SD, "")
                End If

                DS = Regex.Replace(DS, "[^\d]", "")
                D = Regex.Replace(D, "[^\d]", "")
                W3 = txtEdit.SelectionStart

                If W2.Length > 0 Then
                    ' Pasting into the integer part of a value that already has decimals drops the
                    ' pasted decimals and sign.
                    If W3 <= W2.Length And W2.Contains(CO(3)) Then Segno = "" : D = ""
                End If

                If D = "" Then SD = ""

                If CO(3) = "," Then CompattaLire(W2)

                DS = DS & SD & D
                ' The cleaned number is put into the remaining text at the caret, before the
                ' limits are checked.
                D = W2.Insert(W3, DS)

                If SD <> "" And DS.EndsWith(SD) Then DS = DS.Substring(0, DS.Length - 1)

                SD = CO(3)

                If SD = "," Then
                    CompattaLire(D)
                    D = Formatta(Val(D), "", "")
                End If

                ' A result over the integer, decimal or total length limits cancels the paste with
                ' a message naming the limit.
                If D.Split(CChar(SD))(0).Length > WI And WI > 0 Then
                    MsgBox("L'operazione ""Incolla"" è stata annullata perchè il valore risultante " & D & " ha la parte intera più lunga del valore " & WI.ToString & " consentito.")
                    Tp = -1 : Exit Sub
                End If
                If D.Contains(SD) AndAlso D.Split(CChar(SD))(1).Length > WU And WU > 0 Then
                    MsgBox("L'operazione ""Incolla"" è stata annullata perchè il valore risultante " & D & " ha la parte decimale più lunga del valore " & WU.ToString & " consentito.")
                    Tp = -1 : Exit Sub
                End If
                W3 = Math.Abs(Val(CO(0)))
                If D.Length > W3 Then
                    MsgBox("L'operazione ""Incolla"" è stata annullata perchè la lunghezza del numero risultante risulterebbe più lunga del valore " & W3.ToString & " consentito.")
                    Tp = -1 : Exit Sub
                End If

                txtEdit.Text = Segno & D
                ' -2 tells the caller that txtEdit already holds the result and the normal Paste
                ' must not run.
                Tp = -2
                Exit Sub
            End If

            ' A text cell with zero length, and not "w", takes no paste.
            If Val(CO(1)) = 0 And CO(1) <> "w" Then Tp = -1 : Exit Sub

            Dim S1 As String = "atsc"    'Operatori verbali
            Dim S2 As String = "+-x/"    'Operatori brevi

            If CO(0) = "E" Then
                DS = DS.ToLower
                DS = DS.Replace("*", "x")
                DS = DS.Replace(":", "/")
            End If

            ' Each pasted character goes through the same tests as typing. "¶" and CRLF pairs are
            ' kept and a lone LF is dropped. Copying stops at the length limit, counted together
            ' with the remaining text, or at the pixel limit in "w" mode.
            For W3 = 0 To DS.Length - 1
                Dim W1 As Char = DS.Substring(W3, 1)
                If W1 = "¶" Then GoTo okin
                If W1 = vbCr Then
                    If W3 < (DS.Length - 1) AndAlso DS.Substring(W3 + 1, 1) = vbLf Then
                        W2 &= vbCrLf
                        Continue For
                    End If
                End If
                If W1 = vbLf Then Continue For

                'Verifica carattere per carattere
                If CnC.Contains(W1) Then Continue For

                If CO(0) = "E" Then
                    If Char.IsDigit(W1) Or (S1 & S2 & ".").Contains(W1) Then GoTo okin
                    Continue For
                End If

                If CO(0) = "n" And Char.IsDigit(W1) = False Then Continue For
                If CO(0).Contains("n") And CO(0).Contains("l") = False Then
                    If Char.IsDigit(W1) = False And CC.Contains(W1) = False Then Continue For
                    If Char.IsDigit(W1) And CnC.Contains(W1) Then Continue For
                End If

                If CO(0).Contains("l") And CO(0).Contains("n") = False Then
                    If Char.IsLetter(W1) = False And CC.Contains(W1) = False Then Continue For
                    If Char.IsLetter(W1) And CnC.Contains(W1) Then Continue For
                End If

                If CO(0).Contains("n") And CO(0).Contains("l") Then
                    If Char.IsDigit(W1) = False And Char.IsLetter(W1) = False And CC.Contains(W1) = False Then Continue For
                    If (Char.IsDigit(W1) Or Char.IsLetter(W1)) And CnC.Contains(W1) Then Continue For
                End If

                'Carattere non consentito
                If CC.Contains(W1) = False And CO(0).Contains("l") = False And CO(0).Contains("n") = False Then Continue For

                If CO(0).Contains("U") Then W1 = Char.ToUpper(W1)
                If CO(0).Contains("L") Then W1 = Char.ToLower(W1)

                ' A "-" in the type part, or a character above 126, also requires it to be in CC.
                If (CO(0).Contains("-") Or Asc(W1) > 126) And CC.Contains(W1) = False Then Continue For
okin:
                W2 &= W1
                If CO(1) = "w" Then
                    Label1.Font = txtEdit.Font
                    Label1.Text = W2 & D & "0"
                    If Label1.Width > txtEdit.Width Then Exit For
                End If
                If D.Length + W2.Length >= Val(CO(1)) And CO(1) <> "w" Then Exit For
            Next

            If CO(0) = "E" Then
                Dim i1 As Int16 = -1
                ' Expression text is then cleaned of doubled operators and stray "r" by
                ' ControllaEspressione.
                ControllaEspressione(i1, W2, Nothing, Nothing)
            End If
        End If
        ' The clipboard keeps only the filtered text, so the txtEdit.Paste that follows inserts
        ' nothing else. Empty results clear it and turn paste off.
        Clipboard.Clear()
        If W2 <> "" Then Clipboard.SetText(W2)

        IncollaToolStripMenuItem.Enabled = (W2 <> "")
    End Sub

    ''' <summary>
    ''' Normally returns whether field 2 marks a numeric cell and gives back its separator in S.
    ''' With S "8" (Backspace) or "46" (Delete), it deletes at the end of the text itself, including
    ''' a thousand point before it, saves the cell and returns S empty. It always returns False in
    ''' those modes.
    ''' </summary>
    Private Function CellaNumerica(Optional ByRef S As String = "") As Boolean
        Dim W1 As Int16 = txtEdit.SelectionStart
        Dim SS As String = txtEdit.Text
        Dim W5 As String = txtEdit.SelectedText
        Dim W4 As Int16 = txtEdit.Text.Length
        Dim WO() As String = DatiCella.Split(";")(2).Split("¨")
        ' Side effect on every call: a comma cell with text and the caret at the end gets a ","
        ' added, and the caret stays before it.
        If WO(3) = "," And SS.Contains(",") = False And SS <> "" Then
            If W1 = SS.Length Then SS &= "," : txtEdit.Text = SS : txtEdit.SelectionStart = W1
        End If

        If S <> "46" And S <> "8" Then
            S = WO(3)  'Separatore decimale della cella
            Return (Val(WO(0)) <> 0)
        End If

        If SS = "" Then GoTo Aggiorna
        ' Backspace at position 0 deletes nothing but still refreshes the cell.
        If W1 = 0 And W5 = "" And S = "8" Then GoTo Aggiorna

        If W1 = 0 And W5 <> "" Then S = "46"
        ' Deleting at the end: a lone Backspace first selects the last character.
        If W1 > 0 And W1 + W5.Length = SS.Length Then
            'Cancellazione in fondo alla stringa
            If W5 = "" Then
                W1 -= 1
                txtEdit.SelectionStart = W1
                txtEdit.SelectionLength += 1
            End If

            If W1 > 0 Then
                'Elimina anche il punto delle migliaia
                If SS.Substring(W1 - 1, 1) = "." And WO(3) = "," Then txtEdit.SelectionStart = W1 - 1 : txtEdit.SelectionLength += 1
            End If

            ' Cut also puts the deleted characters on the clipboard.
            txtEdit.Cut()
        Else
            ' Delete at the start also takes the thousand point that follows. S is left as "46",
            ' so the caller goes on with the normal delete.
            If S = "46" Then
                If W1 = 0 Then
                    If W5 = "" Then
                        txtEdit.SelectionLength = 1
                        W5 = txtEdit.SelectedText
                    End If

                    If SS.Length > W5.Length Then
                        If SS.Substring(W5.Length, 1) = "." And WO(3) = "," Then txtEdit.SelectionLength += 1
                    End If
                End If
            End If
            Return False
        End If

Aggiorna:
        S = txtEdit.Text
        AggiornaCellaNumero(S)
        S = ""
        If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(Short.MinValue, Short.MinValue)
        Return False
    End Function

    Private Sub ToolStripMenuItem4_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Copies the whole text and reports -100.
        Clipboard.SetText(txtEdit.Text)
        Dim Nt As Int16 = -100
        If Not GestioneCelle Is Nothing Then GestioneCelle.DynamicInvoke(Nt, Nt)
    End Sub

    Private Sub txtEdit_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles txtEdit.MouseWheel
        ' Only the sign of Delta is used, so each wheel event moves one step.
        Dim I As Single = e.Delta / WHEEL_DELTA
        Dim Nt As Int16 = 0
        Dim Nt1 As Int16 = 0

        If e.Delta < 0 Then
            I = -1
        Else
            I = 1
        End If

        If GrigliaEdit Is Nothing Then
            ' In label mode the wheel is reported as (-1000, +1 or -1), and only when both
            ' GestioneControl and GestioneCelle are set.
            If Not GestioneControl Is Nothing And Not GestioneCelle Is Nothing Then Nt = -1000 : Nt1 = I : GestioneCelle.DynamicInvoke(Nt, Nt1)
        Else
            If Not ScrollVerticale Is Nothing Then
                ' Short.MaxValue is the 32767 that ScrollPannello reads as the wheel.
                ScrollPannello(I, Short.MaxValue)
            Else
                Rotellina(GrigliaEdit, e.Delta)
            End If
        End If
    End Sub

    'Esegue lo scroll della rotellina sulla griglia
    Public Sub Rotellina(ByVal Grd As DataGridView, ByVal D As Int16)
        ' Rotellina scrolls grid Grd by one visible row for each call: up when D is positive, down
        ' when it is negative. Hidden rows are skipped, and upward scrolling stops at a frozen
        ' row. Nothing moves at the top or bottom.
        Dim I1, I3 As Int64
        With Grd
            I3 = .RowCount
            I1 = .FirstDisplayedScrollingRowIndex
            If (D > 0) And (I1 > 0) Then
                I1 -= 1
                While True
                    ' Reaching a frozen row steps back to the row below it, so frozen rows are
                    ' never scrolled into the moving area.
                    If .Rows(I1).Frozen Then I1 += 1 : Exit While
                    If .Rows(I1).Visible Then Exit While
                    I1 -= 1 : If I1 < 0 Then Exit Sub
                End While

                .FirstDisplayedScrollingRowIndex = I1
            End If

            If (D < 0) And (I1 < (I3 - 1)) Then
                I1 += 1
                While True
                    If .Rows(I1).Visible Then Exit While
                    I1 += 1 : If I1 > (Grd.RowCount - 1) Then Exit Sub
                End While

                .FirstDisplayedScrollingRowIndex = I1
            End If
        End With
    End Sub
#End Region

End Class
