' Lists, adds and removes command entries kept as subkeys of Command\shell in the local machine
' hive, each with a "command" subkey whose default value is a command line. GetRegAppPath builds
' one checkable tree node per entry and sorts entries by whether the command points into the
' application's cmd folder and whether its target exists. WriteCommand creates an entry that
' points to a .cmd file in that folder. DeleteCommand removes the key, and DeleteCustomFile
' removes the file. The methods share the module-level cmdPath and regKey values.
Imports Microsoft.Win32
Imports System.IO
Imports DevComponents.AdvTree
Imports W10MPCL

Namespace RunShortcutCreator
Module Module_RunCommand
    Public appTitle As String = My.Application.Info.Title
    Private cmdPath As String = Application.StartupPath & "\cmd\"
    Public regKey As String = "Command\shell"

    Public Class MyClsRunCommand
        ''' <summary>
        ''' These are the default labels written into each node's second and third cells.
        ''' GetRegAppPath overwrites them from MultiLanguage unless the current language is
        ''' Traditional Chinese.
        ''' </summary>
        Private str1 As String = "Missing External File"
        Private str2 As String = "Right Execute"
        Private str3 As String = "Unknown Command"
        Private str4 As String = "W10 URI Scheme"

        Public Sub GetRegAppPath(ByVal AdvTreeName As DevComponents.AdvTree.AdvTree)
            ' The check compares against the enum member's name as a string.
            If MultiLanguage.CurrentLanguage <> MultiLanguage.LanguageType.Traditional_Chinese.ToString() Then
                MultiLanguage.StringUpdateLangText(str1, 92)
                MultiLanguage.StringUpdateLangText(str2, 93)
                MultiLanguage.StringUpdateLangText(str3, 95)
                MultiLanguage.StringUpdateLangText(str4, 96)
            End If

            Dim Reg As RegistryKey
            Reg = Registry.LocalMachine.OpenSubKey(regKey)
            If Reg IsNot Nothing Then
                ' Node text is the subkey name up to its first dot, so "notepad.exe" becomes
                ' "notepad". A name that begins with a dot yields "" and is skipped.
                For Each RegKeyName As String In Reg.GetSubKeyNames
                    ' An exception while reading one entry drops only that entry, and the loop
                    ' goes on to the next.
                    Try
                        Dim n2 As String
                        Dim n3 As String
                        Dim n4 As String = ""

                        n4 = RegKeyName.Split("."c)(0)
                        If n4 <> "" Then
                            Dim Node1 As New DevComponents.AdvTree.Node(n4)
                            Dim reg2 As RegistryKey
                            Dim RegInfo As String = ""
                            Dim filePath As String

                            ' WriteCommand keeps the command line in the entry's "command" subkey.
                            reg2 = Reg.OpenSubKey(RegKeyName & "\command")

                            If reg2 IsNot Nothing Then
                                RegInfo = reg2.GetValue("", "").ToString
                                reg2.Close()
                            End If

                            If RegInfo <> "" Then
                                ' For a command outside the cmd folder, the executable path is
                                ' parsed from the command line. If that file exists, the node
                                ' shows its icon. Otherwise the node is styled as critical and
                                ' pre-checked.
                                If Not RegInfo.ToLower.Contains(cmdPath.ToLower) Then
                                    n2 = str1
                                    filePath = ParseFilePath.GetFileImagePathFromCommandLine(RegInfo)

                                    If filePath <> "" AndAlso IO.File.Exists(filePath) = True Then
                                        n3 = str2
                                        Node1.Image = MyClsIcon.GetFileFolderDefaultImage(filePath, MyClsIcon.IconSize.Small)
                                    Else
                                        n3 = str3
                                        SetAdvTree.SetNodeAsCriticalElementStyle(Node1)
                                        Node1.Checked = True
                                    End If
                                Else
                                    ' A command inside the cmd folder is resolved through
                                    ' ShellShortcut to find its target, which may be a file or a
                                    ' folder.
                                    n2 = str4
                                    Dim W10URISchemeFilePath As String = New ShellShortcut(RegInfo).Path

                                    ' A command containing "{uri}" is treated as runnable without
                                    ' an existence check and gets the default browser's icon.
                                    If RegInfo <> "" AndAlso Not RegInfo.ToLower.Contains("{uri}") Then
                                        If IO.File.Exists(W10URISchemeFilePath) = True OrElse IO.Directory.Exists(W10URISchemeFilePath) = True Then
                                            n3 = str2
                                            Node1.Image = MyClsIcon.GetFileFolderDefaultImage(W10URISchemeFilePath, MyClsIcon.IconSize.Small)
                                        Else
                                            n3 = str3
                                            SetAdvTree.SetNodeAsCriticalElementStyle(Node1)
                                            Node1.Checked = True
                                        End If
                                    Else
                                        n3 = str2
                                        Node1.Image = GetHtmlImage()
                                    End If

                                End If
                            Else
                                ' An entry with no command line gets an empty type cell, is marked
                                ' unknown, and is flagged and pre-checked.
                                n2 = ""
                                n3 = str3
                                SetAdvTree.SetNodeAsCriticalElementStyle(Node1)
                                Node1.Checked = True
                            End If

                            ' Cell order is command line, type, status, then the full subkey name.
                            ' The last cell keeps the exact key that DeleteCommand needs, because
                            ' the node text may have been cut at a dot.
                            Node1.Cells.Add(New DevComponents.AdvTree.Cell(RegInfo))
                            Node1.Cells.Add(New DevComponents.AdvTree.Cell(n2))
                            Node1.Cells.Add(New DevComponents.AdvTree.Cell(n3))
                            Node1.Cells.Add(New DevComponents.AdvTree.Cell(RegKeyName))

                            Node1.CheckBoxVisible = True
                            FormSetting.SetAdvTreeNodeHeight(Node1)

                            AdvTreeName.Nodes.Add(Node1)
                        End If
                    Catch ex As Exception
                    End Try
                    ' Pumps UI messages after each entry so the form stays responsive while a long
                    ' key is being enumerated.
                    Application.DoEvents()
                Next
                Reg.Close()
            End If
        End Sub

        ''' <summary>
        ''' Reads the http open command, expands environment variables, splits the result into a
        ''' file path and an icon index, and extracts a 16-pixel image. Any failure returns Nothing,
        ''' and the node is left without an image.
        ''' </summary>
        Private Function GetHtmlImage() As Image
            Try
                Dim Reg As RegistryKey = Registry.ClassesRoot.OpenSubKey("http\shell\open\command")
                If Reg IsNot Nothing Then
                    Dim filePath As String = Environment.ExpandEnvironmentVariables(Reg.GetValue("", "").ToString())
                    Reg.Close()
                    If filePath <> "" Then
                        Return MyClsIcon.ExtractSpecifiedSizeImageByDPI(MyClsIcon.SplitPathIndex(filePath)(0), CInt(MyClsIcon.SplitPathIndex(filePath)(1)), 16)
                    End If
                End If
            Catch ex As Exception
            End Try
            Return Nothing
        End Function

        Public Sub DeleteCommand(ByVal KeyName As String)
            Dim Reg As RegistryKey
            ' The key is opened writable. Passing False to DeleteSubKeyTree means a missing entry
            ' is ignored instead of throwing.
            Reg = Registry.LocalMachine.OpenSubKey(regKey, True)
            If Reg IsNot Nothing Then
                Reg.DeleteSubKeyTree(KeyName, False)
            End If
        End Sub

        ''' <summary>
        ''' Each step swallows its own errors. The cmd folder is deleted only when no files remain
        ''' in it.
        ''' </summary>
        Public Sub DeleteCustomFile(ByVal FileName As String)
            Try
                IO.File.Delete(cmdPath & "\" & FileName & ".cmd")
                Application.DoEvents()
            Catch ex As Exception
            End Try
            Try
                IO.File.Delete(cmdPath & "\" & FileName & ".cmd")
                Application.DoEvents()
            Catch ex As Exception
            End Try
            Try
                If IO.Directory.GetFiles(cmdPath).Count = 0 Then
                    IO.Directory.Delete(cmdPath)
                End If
            Catch ex As Exception
            End Try

        End Sub
        ''' <summary>
        ''' For example, CommandName "Backup" with FileName "bk" creates Backup\command whose
        ''' default value is cmdPath &amp; "\bk.cmd". GetRegAppPath then finds cmdPath in it and
        ''' labels the entry with str4. Nothing is written if Command\shell does not exist.
        ''' </summary>
        Public Sub WriteCommand(ByVal CommandName As String, ByVal FileName As String)
            Dim Reg As RegistryKey
            Reg = Registry.LocalMachine.OpenSubKey(regKey, True)
            If Reg IsNot Nothing Then
                Dim Reg2 As RegistryKey
                Reg2 = Reg.CreateSubKey(CommandName & "\command")
                If Reg2 IsNot Nothing Then
                    Reg2.SetValue("", cmdPath & "\" & FileName & ".cmd")
                    Reg2.SetValue("Icon", cmdPath)
                    Reg2.Close()
                End If
                Reg.Close()
            End If
        End Sub

    End Class
End Module
End Namespace
