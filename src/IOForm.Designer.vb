Namespace PLCAP
Partial Class IOForm
    Inherits PLCForm

    'Windowsフォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    Private BitLamp() As PLCLamp1 = New PLCLamp1(15) {}
    Private TC_() As PLCLamp1 = New PLCLamp1(15) {}
    Private TCS_Lamp() As PLCNumInput1 = New PLCNumInput1(15) {}
    Private TCE_Lamp() As PLCNumInput1 = New PLCNumInput1(15) {}
    Private DT_() As Label = New Label(15) {}
    Private DT_Lamp() As PLCNumInput1 = New PLCNumInput1(15) {}
    Private Bit_Remarks(15) As Label
    Private TC_Remarks(15) As Label
    Private DT_Remarks(15) As Label
    Private NumSave(2, 7) As Integer

    Public Sub New()
        InitializeComponent()
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

End Class
End Namespace
