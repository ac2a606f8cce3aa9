Module ExtensionMethods
    ' Sets the protected DoubleBuffered of a control (grids, picture boxes) to draw without flicker.
    <System.Runtime.CompilerServices.Extension()>
    Public Sub DoubleBuffered(ByVal Ctl As Control, ByVal Valore As Boolean)
        Dim Bf As System.Reflection.BindingFlags = System.Reflection.BindingFlags.Instance Or System.Reflection.BindingFlags.NonPublic
        Ctl.GetType.GetProperty("DoubleBuffered", Bf).SetValue(Ctl, Valore, Nothing)
    End Sub
End Module
