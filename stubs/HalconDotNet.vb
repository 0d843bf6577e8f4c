' Stand-in for MVTec HALCON's .NET binding (HalconDotNet): only the mouse event arguments that the
' camera window raises (position on the image in pixels, button).
Namespace HalconDotNet

    Public Class HMouseEventArgs
        Inherits EventArgs
        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property Clicks As Integer
        Public ReadOnly Property Delta As Integer

        Public Sub New(x As Double, y As Double, button As MouseButtons, Optional clicks As Integer = 1, Optional delta As Integer = 0)
            Me.X = x : Me.Y = y : Me.Button = button : Me.Clicks = clicks : Me.Delta = delta
        End Sub
    End Class

    Public Delegate Sub HMouseEventHandler(sender As Object, e As HMouseEventArgs)

End Namespace
