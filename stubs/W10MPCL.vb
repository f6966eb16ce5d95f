' Stand-in for W10MPCL, the maker's helper library for its Windows 10 programs, which no registry
' serves: only the members that the program calls.
Imports Microsoft.Win32

Namespace W10MPCL

    Public Class SoftwareInfo
        ''' <summary>The key under HKEY_CURRENT_USER that holds this program's settings.</summary>
        Public Shared ReadOnly Property SubProgramRegistryConfigKey As String
            Get
                Return "Software\" & Application.CompanyName & "\" & Application.ProductName
            End Get
        End Property
    End Class

    Public Class FormSetting
        ''' <summary>Turns on visual styles, then runs a new T as the main form.</summary>
        Public Shared Sub SubMainStart(Of T As {Form, New})()
            Application.EnableVisualStyles()
            Application.Run(New T())
        End Sub
    End Class

    Public Class OperateRegistry
        ''' <summary>The string value name under root\key, or defaultValue when it is not there.</summary>
        Public Shared Function REG_SZ_GetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal defaultValue As String) As String
            Using subKey As RegistryKey = root.OpenSubKey(key)
                If subKey Is Nothing Then Return defaultValue
                Return CStr(subKey.GetValue(name, defaultValue))
            End Using
        End Function

        ''' <summary>Stores value as the string value name under root\key, creating the key.</summary>
        Public Shared Sub REG_SZ_SetValue(ByVal root As RegistryKey, ByVal key As String, ByVal name As String, ByVal value As String, ByVal showError As Boolean)
            Try
                Using subKey As RegistryKey = root.CreateSubKey(key)
                    subKey.SetValue(name, value, RegistryValueKind.String)
                End Using
            Catch ex As Exception When showError
                MessageBox.Show(ex.Message)
            End Try
        End Sub
    End Class

End Namespace
