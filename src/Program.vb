Namespace PLCAP
''' <summary>
''' The program's start: sets up the soft-PLC memory and the user level, applies the stored
''' language and runs the main window.
''' </summary>
Public Module Program

    <STAThread>
    Public Sub Main()
        Application.EnableVisualStyles()
        Application.SetCompatibleTextRenderingDefault(False)
        Application.Run(Start())
    End Sub

    ''' <summary>Everything Sub Main does before the message loop; returns the main window.</summary>
    Public Function Start() As MainForm
        If Not IO.Directory.Exists(Sys_Dir) Then IO.Directory.CreateDirectory(Sys_Dir)
        Dim Level As _User
        If Not [Enum].TryParse(My.Settings.User, Level) Then Level = _User.操作员
        PlcController.User = Level
        Language.SyncLanguage()
        ' The motion controller, its axes and I/O run before any screen opens (sets PLCRun); the
        ' dispensing heads are made on its axes.
        Wmx_ControlerBase.Start()
        PlcController.MakeHeads()
        Return New MainForm
    End Function

End Module
End Namespace
