Namespace PLCAP
''' <summary>
''' The Standby chart's title and the names of its two series (Type 0 run, Type 1 standby); the UI
''' language, which PlcController.SysLanguage would otherwise make ambiguous where both classes'
''' members are imported.
''' </summary>
Partial Public Module Module1

    Public ReadOnly Property SysLanguage As LanguageEnum
        Get
            Return Language.SysLanguage
        End Get
    End Property

    Public ReadOnly Property ShowStr As String
        Get
            Return If(Language.SysLanguage = Language.LanguageEnum.英文, "Run / standby time", "運轉/待機時間")
        End Get
    End Property

    Public ReadOnly Property UPStr As String
        Get
            Return If(Language.SysLanguage = Language.LanguageEnum.英文, "Run", "運轉")
        End Get
    End Property

    Public ReadOnly Property DownStr As String
        Get
            Return If(Language.SysLanguage = Language.LanguageEnum.英文, "Standby", "待機")
        End Get
    End Property

End Module
End Namespace
