''' <summary>
''' Draws text, lines and filled rectangles onto one off-screen bitmap through a shared Graphics,
''' then shows it in picGrafico. Callers set picGrafico and call InizializzaGrafica first, choose a
''' font with Fonte before Testo or wTesto, and set the layout box with Rettangolo before Testo. The
''' pen, brush and rectangle are shared fields replaced on each call.
''' </summary>
Module Grafica

    ''' <summary>
    ''' Fonte picks a face by index here, so 0 is Arial and 8 is Courier New; other indexes throw.
    ''' </summary>
    Private NmFont() As String = {"Arial", "Times New Roman", "Tahoma", "Microsoft Sans Serif", "Verdana", "Consolas", _
    "Arial Black", "Tw Cen MT Condensed", "Courier New"}
    Friend picGrafico As PictureBox
    Friend Fnt As Font
    Private Rct As RectangleF
    Private stringFormat As New System.Drawing.StringFormat()

    Private solidBrush As SolidBrush
    Private Grf As Graphics
    Private Penna As Pen
    Private BtMp As Bitmap
    Friend dMargine As Short


    Public Sub InizializzaGrafica(Optional ByVal W As Short = 0, Optional ByVal H As Short = 0)

        ' A zero size falls back to the picture box dimensions.
        If W = 0 Then W = picGrafico.Size.Width
        If H = 0 Then H = picGrafico.Size.Height

        Try
            BtMp = New Bitmap(W, H)
        Catch ex As Exception
        End Try
        Grf = Graphics.FromImage(BtMp)

    End Sub

    Public Sub Fonte(Optional ByVal N As Short = 0, Optional ByVal H As Short = 8, _
                      Optional ByVal B As Short = 0, Optional ByVal S As Short = 0, Optional ByVal I As Short = 0)

        Dim Fst As FontStyle = FontStyle.Regular
        ' Bold sets the base style and the others are added as flags, so B=1 with I=1 gives Bold
        ' plus Italic.
        If B <> 0 Then Fst = FontStyle.Bold
        If S <> 0 Then Fst += FontStyle.Underline
        If I <> 0 Then Fst += FontStyle.Italic

        Fnt = New Font(NmFont(N), H, Fst)

    End Sub
    Public Sub AssegnaFont(ByVal C As Control)
        C.Font = Fnt
    End Sub

    Public Sub Linea(ByVal C As Color, ByVal P1 As Short, ByVal P2 As Short, _
                      Optional ByVal P3 As Object = Nothing, _
        Optional ByVal P4 As Object = Nothing, Optional ByVal S As Short = 1)

        ' The previous pen is disposed before replacement so its handle is released.
        If Penna IsNot Nothing Then Penna.Dispose()
        Penna = New Pen(C, S)
        ' Omitted end coordinates default to the start point, drawing a single-point line.
        If P3 Is Nothing Then P3 = P1
        If P4 Is Nothing Then P4 = P2
        Grf.DrawLine(Penna, P1, P2, P3, P4)

    End Sub


    Public Sub Rettangolo(ByVal P1 As Short, ByVal P2 As Short, ByVal W As Short, ByVal H As Short)

        Rct = New RectangleF(P1, P2, W, H)

    End Sub

    Public Sub Rettangolo(ByVal C As Color, ByVal P1 As Short, ByVal P2 As Short, ByVal W As Short, ByVal H As Short, _
                          Optional ByVal G As Graphics = Nothing)
        ' G dove riempirlo

        If G Is Nothing Then G = Grf
        If solidBrush IsNot Nothing Then solidBrush.Dispose()
        solidBrush = New SolidBrush(C)


        ' Also leaves Rct set, so a following Testo writes inside this same box.
        Rettangolo(P1, P2, W, H)
        G.FillRectangle(solidBrush, Rct)

    End Sub


    Public Sub Testo(ByVal Ts As String, ByVal C As Color, Optional ByVal AlO As Short = 0, _
                      Optional ByVal AlV As Short = 0, Optional ByVal G As Graphics = Nothing)

        If G Is Nothing Then G = Grf
        ' AlO 1 aligns right, 2 centers, anything else left; AlV 0 centers vertically, nonzero
        ' aligns to the top.
        stringFormat.Alignment = StringAlignment.Near
        If AlO = 1 Then stringFormat.Alignment = StringAlignment.Far
        If AlO = 2 Then stringFormat.Alignment = StringAlignment.Center
        stringFormat.LineAlignment = StringAlignment.Center
        If AlV <> 0 Then stringFormat.LineAlignment = StringAlignment.Near


        If solidBrush IsNot Nothing Then solidBrush.Dispose()
        solidBrush = New SolidBrush(C)
        G.DrawString(Ts, Fnt, solidBrush, Rct, stringFormat)

    End Sub

    Public Function wTesto(ByVal Ts As String) As SizeF

        Dim S As SizeF = Grf.MeasureString(Ts, Fnt)
        Return S

    End Function

    Public Sub SalvaImmagine()
        picGrafico.Image = BtMp
        Grf.Flush()

    End Sub

    Public Sub CambiaImmagine()
        ' esempio 


        Dim FFnt As New Font("Verdana", 20, FontStyle.Bold)
        Dim SldBrs As New SolidBrush(Color.Black)
        Dim P As New System.Drawing.PointF(50, 100)

        Grf.DrawString("AAAAAAAAAAAAAAAAAAA", FFnt, SldBrs, P)
        ' The local font and brush are disposed here because, unlike the shared ones, nothing else
        ' reuses them.
        FFnt.Dispose()
        SldBrs.Dispose()
        SalvaImmagine()
    End Sub


End Module
