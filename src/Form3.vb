Public Class Form3

    Public Sub KnownColorBrightnessExample1(ByVal e As PaintEventArgs)
        ' Create graphics object for drawing
        Dim e1Graphics As Graphics = e.Graphics
        Dim color1 As Color = Color.FromArgb(0)
        ' Alpha 150, red 200, green 0, blue 100. GetBrightness ignores alpha and gives (max + min)
        ' / 2 / 255 = (200 + 0) / 2 / 255, about 0.39.
        Dim color2 As Color = Color.FromArgb(150, 200, 0, 100)
        ' Get an array of all the known colors.
        Dim colorArray(15) As KnownColor
        ' Find 16 colors with the same brightness as color 2.
        Dim colorCount As Integer = 0
        Dim myKnownColor As New KnownColor
        Do
            ' Get the next color from known colors.
            color1 = Color.FromKnownColor(myKnownColor)
            ' Compare the brightness of the color in the list
            ' to that of the color (color2).  Save up to 16.
            ' colors that have the same brightness as color2 to
            ' an array.
            If color1.GetBrightness() = color2.GetBrightness() Then
                ' colorCount is the next free slot; the exit at 16 keeps it within the array's 0
                ' to 15.
                colorArray(colorCount) = myKnownColor
                colorCount += 1
                ' Get no more than 16 colors.
                If colorCount > 15 Then
                    Exit Do
                End If
            End If
            ' Enum values after YellowGreen are never visited.
            myKnownColor += 1
        Loop Until myKnownColor > KnownColor.YellowGreen

        ' Create brushes for drawing.
        Dim drawBrush1 As New SolidBrush(color2)
        Dim drawFont As New Font("Arial", 12)
        ' Set x and y values for the string and brush origin (upper
        ' left hand corner), then draw strings.
        Dim X As Integer
        Dim Y As Integer
        X = 20
        Y = 20
        ' The label therefore reads "Color [A=150, R=200, G=0, B=100]".
        color1 = color2
        e1Graphics.FillRectangle(drawBrush1, X, Y, 100, 30)
        e1Graphics.DrawString(color1.ToString(), drawFont, Brushes.Black, _
            X + 120, Y)
        drawFont.Dispose()
        drawBrush1.Dispose()
    End Sub


    ''' <summary>
    ''' Runs on every repaint, so the colour search repeats each time.
    ''' </summary>
    Private Sub Form3_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        KnownColorBrightnessExample1(e)
    End Sub

End Class
