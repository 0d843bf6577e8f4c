' Stand-in for MVTec HALCON's .NET binding (HalconDotNet), which can't be had here. Only the mouse
' event arguments that the camera image control (QuintinAvision.vb) raises and the program handles:
' X is the image column and Y the image row under the mouse, in image pixels.
Namespace HalconDotNet
    Public Class HMouseEventArgs
        Inherits EventArgs

        Public ReadOnly Property X As Double
        Public ReadOnly Property Y As Double
        Public ReadOnly Property Button As MouseButtons

        Public Sub New(x As Double, y As Double, button As MouseButtons)
            Me.X = x
            Me.Y = y
            Me.Button = button
        End Sub
    End Class

    Public Delegate Sub HMouseEventHandler(sender As Object, e As HMouseEventArgs)
End Namespace
