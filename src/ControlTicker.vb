Namespace PLCAP
''' <summary>
''' Runs Refresh once when its control gets a window handle and then every 100 ms until the handle
''' goes: the PLC controls follow the soft-PLC memory and the user level through it.
''' </summary>
Friend NotInheritable Class ControlTicker
    Private WithEvents Tick As New System.Windows.Forms.Timer With {.Interval = 100}
    Private ReadOnly Refresh As Action

    Public Sub New(Owner As Control, Refresh As Action)
        Me.Refresh = Refresh
        AddHandler Owner.HandleCreated, Sub(sender, e)
                                            Tick.Start()
                                            Refresh()
                                        End Sub
        AddHandler Owner.HandleDestroyed, Sub(sender, e) Tick.Stop()
        AddHandler Owner.Disposed, Sub(sender, e) Tick.Dispose()
    End Sub

    Private Sub Tick_Tick(sender As Object, e As EventArgs) Handles Tick.Tick
        Refresh()
    End Sub
End Class
End Namespace
