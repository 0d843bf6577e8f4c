Namespace PLCAP
''' <summary>
''' The base form of the program's screens (IOForm, CalibrationForm, DJ_Edit_Form). SetUser gives
''' the form a user level: a control on it that carries UserNum is enabled only when the logged-in
''' level (PlcController.User) reaches both its own UserNum and the form's level.
''' </summary>
Public Class PLCForm
    Inherits Form

    ''' <summary>The least user level that the form's controls need, set by SetUser.</summary>
    Private UserLevel As _User = _User.来宾

    ''' <summary>Sets the user level that the form's controls need (DisControl: SetUser(UserDJ)).</summary>
    Public Sub SetUser(User As _User)
        UserLevel = User
    End Sub

    ''' <summary>
    ''' The gate of the PLC and My* controls: EEnabled, the user level (the control's UserNum and
    ''' the level of the PLCForm it sits on) and, where Manual is set, the manual mode of program
    ''' ManualNum (PlcController.Manual).
    ''' </summary>
    Public Shared Function Allowed(Ctrl As Control, EEnabled As Boolean, UserNum As _User, Manual As Boolean, ManualNum As Integer) As Boolean
        If Not EEnabled Then Return False
        Dim Level As _User = UserNum
        Dim F As PLCForm = TryCast(Ctrl.FindForm, PLCForm)
        If F IsNot Nothing AndAlso F.UserLevel > Level Then Level = F.UserLevel
        If PlcController.User < Level Then Return False
        If Manual AndAlso Not PlcController.Manual(ManualNum) Then Return False
        Return True
    End Function

    ''' <summary>Enables Ctrl as Allowed says; returns that.</summary>
    Public Shared Function Gate(Ctrl As Control, EEnabled As Boolean, UserNum As _User, Manual As Boolean, ManualNum As Integer) As Boolean
        Dim Allow As Boolean = Allowed(Ctrl, EEnabled, UserNum, Manual, ManualNum)
        If Ctrl.Enabled <> Allow Then Ctrl.Enabled = Allow
        Return Allow
    End Function

End Class
End Namespace
