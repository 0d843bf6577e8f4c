Namespace PLCAP
Partial Public Class PlcController

    Private Shared _DJ_Edit_Form As DJ_Edit_Form

    ''' <summary>The step dialog the program editor opens, made when first used.</summary>
    Public Shared ReadOnly Property DJ_Edit_Form As DJ_Edit_Form
        Get
            If _DJ_Edit_Form Is Nothing OrElse _DJ_Edit_Form.IsDisposed Then _DJ_Edit_Form = New DJ_Edit_Form
            Return _DJ_Edit_Form
        End Get
    End Property

End Class
End Namespace
