Imports System.Reflection

''' <summary>
''' Turns on a control's protected DoubleBuffered property from outside the control.
''' </summary>
Public Class ControlExtensions
    Public Sub DoubleBuffering(ctl As Control, enable As Boolean)
        GetType(Control).GetProperty("DoubleBuffered", BindingFlags.Instance Or BindingFlags.NonPublic).SetValue(ctl, enable, Nothing)
    End Sub
End Class
