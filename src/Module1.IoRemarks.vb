Imports System.IO

Namespace PLCAP
''' <summary>The INI files the I/O remarks read axis names and remarks from.</summary>
Partial Public Module Module1
    ''' <summary>INI of the jog keys' remarks ([Io_by_Axis&lt;n&gt;] Remark).</summary>
    Public JOG_Key_file As String = Path.Combine(Sys_Dir, "JOG_Key.ini")
    ''' <summary>INI of the motors' names ([电机&lt;n&gt;] 名称).</summary>
    Public Addressconfig As String = Path.Combine(Sys_Dir, "Addressconfig.ini")
    ''' <summary>Folder and file of the language INI ([轴信息&lt;n&gt;] Remark).</summary>
    Public Language_path As String = Sys_Dir & Path.DirectorySeparatorChar
    Public Language_sys As String = "Language.ini"
End Module
End Namespace
