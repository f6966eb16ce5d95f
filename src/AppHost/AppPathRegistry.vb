' Lists, removes and adds Windows App Paths entries under HKLM, where each subkey maps a command
' name to a program or, for entries this program creates, to a .lnk shortcut in the Cmds folder
' next to the application. LoadAppPaths fills a ListView with one item per subkey from the native
' App Paths key and, when Detect_x86x64 returns "x64", also from the Wow6432Node copy. Items are
' tagged "x86" or "x64" respectively, and DeleteAppPath takes that tag back to choose which key to
' delete from. DeleteShortcut and CreateAppPath manage the matching shortcut file and registry key
' pair.
Option Explicit On
Option Strict On

Imports Microsoft.Win32
Imports System.IO
Imports W7MPCL

Namespace AppHost
Friend Module AppPathRegistry
    Public Class AppPathManager
        ''' <summary>
        ''' Holds the subkey most recently opened by CreateAppPath; it is kept on the instance after
        ''' being closed.
        ''' </summary>
        Dim appPathKey As RegistryKey

        ''' <summary>
        ''' Columns of each item are s(0) command name, s(1) the key's default value, s(2) origin
        ''' label, s(3) status text and s(4) the full subkey name. Icons are appended to
        ''' targetImageList as items are built, so ImageIndex = Count - 1 points at the image just
        ''' added for that item.
        ''' </summary>
        Public Sub LoadAppPaths(ByVal targetListView As ListView, ByVal targetImageList As ImageList)
            Dim s(4) As String
            Dim registryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths")
            ' Only the names are taken here; each subkey is reopened by name inside the loop after
            ' the parent is closed.
            Dim subKeyNames As String() = registryKey.GetSubKeyNames()
            registryKey.Close()
            Dim lvi As ListViewItem
            Dim imagePath As String
            For Each subKeyName In subKeyNames
                ' An exception while reading or building one entry skips just that entry, and the
                ' loop goes on with the next name.
                Try
                    ' Text before the first dot: "notepad.exe" gives "notepad", "my.tool.exe"
                    ' gives "my".
                    s(0) = subKeyName.Split("."c)(0)
                    Using entryKey As RegistryKey = Registry.LocalMachine. _
                      OpenSubKey( _
                        "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths\" & subKeyName)
                        ' Reads the unnamed default value, or "" when it is absent.
                        s(1) = entryKey.GetValue("", "").ToString()
                    End Using
                    s(3) = ""
                    s(4) = subKeyName
                    If s(1) <> "" Then
                        ' InStr returns 0 when the Cmds folder path does not occur in the value
                        ' (compared in lower case), so every entry not pointing into this
                        ' program's Cmds folder is labelled as a system one.
                        If InStr(s(1).ToLower, (Application.StartupPath & "\Cmds").ToLower) = 0 Then
                            s(2) = "Системный"
                            lvi = New ListViewItem(s)
                            ' The executable path is pulled out of the command line; the status is
                            ' "Да" only if that file exists, otherwise the row is red and marked
                            ' "Удаляемый".
                            imagePath = ParseFilePath.GetFileImagePathFromCommandLine(s(1))
                            If Not imagePath = "" AndAlso File.Exists(imagePath) Then
                                lvi.SubItems(3).Text = "Да"
                                Dim operatingSystemIcon = MyClsIcon.GetDefaultIcon(imagePath, MyClsIcon.IconSize.SmallIcon16, "")
                                If operatingSystemIcon IsNot Nothing Then
                                    targetImageList.Images.Add(operatingSystemIcon)
                                    lvi.ImageIndex = targetImageList.Images.Count - 1
                                End If
                            Else
                                lvi.SubItems(3).Text = "Удаляемый"
                                lvi.ForeColor = Color.Red
                            End If
                        Else
                            ' Values inside Cmds are shortcut files made by CreateAppPath, so the
                            ' shortcut's target is checked rather than the value itself.
                            s(2) = "My Shortcut"
                            lvi = New ListViewItem(s)
                            Dim args As Shortcut.ShortcutArguments = Shortcut.GetShortcutArgs(s(1))
                            ' Values containing "html_" skip the target check, count as present
                            ' and use the first image of targetImageList.
                            If InStr(s(1).ToLower, "html_") = 0 Then
                                ' A target counts as present if it is either an existing file or
                                ' an existing directory.
                                If Not File.Exists(args.Path) AndAlso Not Directory.Exists(args.Path) Then
                                    lvi.SubItems(3).Text = "Удаляемый"
                                    lvi.ForeColor = Color.Red
                                Else

                                    lvi.SubItems(3).Text = "Да"
                                    Dim shortcutIcon As System.Drawing.Icon = args.LargeIcon
                                    If shortcutIcon IsNot Nothing Then
                                        targetImageList.Images.Add(shortcutIcon)
                                        lvi.ImageIndex = targetImageList.Images.Count - 1
                                    End If

                                End If
                            Else
                                lvi.SubItems(3).Text = "Да"
                                lvi.ImageIndex = 0
                            End If
                        End If
                    Else
                        ' An empty default value gives a red row marked "Удаляемый" with no origin
                        ' label.
                        s(2) = ""
                        lvi = New ListViewItem(s)
                        lvi.SubItems(3).Text = "Удаляемый"
                        lvi.ForeColor = Color.Red
                    End If
                    ' "x86" is the platform value that makes DeleteAppPath use the native App
                    ' Paths key.
                    lvi.Tag = "x86"
                    targetListView.Items.Add(lvi)
                Catch
                End Try

            Next subKeyName
            If W7MPCL.Detect_x86orx64.Detect_x86x64 = "x64" Then
                ' Entries in this 32-bit view are never treated as shortcuts; each is only checked
                ' by its executable path.
                registryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\App Paths")
                subKeyNames = registryKey.GetSubKeyNames()
                registryKey.Close()
                For Each subKeyName In subKeyNames
                    Try
                        s(0) = subKeyName.Split("."c)(0)
                        Using entryKey As RegistryKey = Registry.LocalMachine. _
                          OpenSubKey( _
                            "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\App Paths\" & subKeyName)
                            s(1) = entryKey.GetValue("", "").ToString()
                        End Using
                        s(3) = ""
                        s(4) = subKeyName

                        If s(1) <> "" Then
                            s(2) = "Compatible x86"
                            lvi = New ListViewItem(s)
                            imagePath = ParseFilePath.GetFileImagePathFromCommandLine(s(1))
                            If Not imagePath = "" AndAlso File.Exists(imagePath) Then
                                lvi.SubItems(3).Text = "Да"
                                Dim operatingSystemIcon = MyClsIcon.GetDefaultIcon(imagePath, MyClsIcon.IconSize.SmallIcon16, "")
                                If operatingSystemIcon IsNot Nothing Then
                                    targetImageList.Images.Add(operatingSystemIcon)
                                    lvi.ImageIndex = targetImageList.Images.Count - 1
                                End If
                            Else
                                lvi.SubItems(3).Text = "Удаляемый"
                                lvi.ForeColor = Color.Red
                            End If
                        Else
                            s(2) = ""
                            lvi = New ListViewItem(s)
                            lvi.SubItems(3).Text = "Удаляемый"
                            lvi.ForeColor = Color.Red
                        End If
                        ' "x64" makes DeleteAppPath use the Wow6432Node key.
                        lvi.Tag = "x64"
                        targetListView.Items.Add(lvi)
                    Catch
                    End Try

                Next subKeyName
            End If
        End Sub

        ''' <summary>
        ''' Any platform other than "x86" deletes from Wow6432Node. DeleteSubKeyTree removes the key
        ''' with all its subkeys; any failure, such as a missing key or no write access, is ignored.
        ''' </summary>
        Public Sub DeleteAppPath(ByVal platform As String, ByVal keyName As String)
            Try
                If platform = "x86" Then
                    Dim registryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths", True)
                    registryKey.DeleteSubKeyTree(keyName)
                Else
                    Dim registryKey As RegistryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\App Paths", True)

                    registryKey.DeleteSubKeyTree(keyName)
                End If
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Removes the Cmds shortcut that CreateAppPath points a key at; errors are ignored.
        ''' </summary>
        Public Sub DeleteShortcut(ByVal shortcutName As String)
            Try
                File.Delete(Application.StartupPath & "\Cmds\" & shortcutName & ".lnk")
            Catch
            End Try
        End Sub

        ''' <summary>
        ''' Opens the key if it already exists, so a repeated commandName replaces its values. The
        ''' default value is the shortcut file and "path" is the Cmds folder. A failure, such as
        ''' lacking write access to HKLM, is passed on to the caller.
        ''' </summary>
        Public Sub CreateAppPath(ByVal commandName As String, ByVal shortcutName As String)
            Dim registryKey As RegistryKey = Nothing
            Try
                registryKey = Registry.LocalMachine.OpenSubKey("SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths", True)
                ' A commandName of "mytool" becomes subkey "mytool.exe", which LoadAppPaths later
                ' lists as "mytool".
                appPathKey = registryKey.CreateSubKey(commandName & ".exe")
                appPathKey.SetValue("", Application.StartupPath & "\Cmds\" & shortcutName & ".lnk")
                appPathKey.SetValue("path", Application.StartupPath & "\Cmds")
            Finally
                ' Both keys are closed whether or not the writes succeeded.
                If appPathKey IsNot Nothing Then appPathKey.Close()
                If registryKey IsNot Nothing Then registryKey.Close()
            End Try
        End Sub
    End Class

End Module
End Namespace
