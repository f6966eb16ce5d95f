' Holds the program entry point, which passes startup to W10MPCL.FormSetting with frmMain as the
' form type, and a BackupDirectory setting stored as a string value under the current user's
' sub-program configuration key.
Namespace A
Class AssemblyInfoAttribute
    Inherits Attribute
    ''' <summary>
    ''' The constructor ignores its argument, so the attribute carries no data.
    ''' </summary>
    Public Sub New(str As String)
        'Creates an attributes instance that can be attached to methods or classes.
    End Sub
End Class
End Namespace

Namespace RunShortcutCreator
Module Module_Main
    Public configKeyName As String = W10MPCL.SoftwareInfo.SubProgramRegistryConfigKey
    Public Sub Main()
        W10MPCL.FormSetting.SubMainStart(Of frmMain)()
    End Sub

    Public Property BackupDirectory() As String
        Get
            ' Falls back to the application's startup folder when the value is absent.
            Return W10MPCL.OperateRegistry.REG_SZ_GetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "BackupDirectory", System.Windows.Forms.Application.StartupPath)
        End Get
        Set(value As String)
            W10MPCL.OperateRegistry.REG_SZ_SetValue(Microsoft.Win32.Registry.CurrentUser, configKeyName, "BackupDirectory", value, False)
        End Set
    End Property
End Module
End Namespace
