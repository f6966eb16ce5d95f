' Stand-in for W7MPCL, the maker's helper library for its Windows 7 programs, which no registry
' serves: only the members that the program calls. The registration check always refuses.
Imports System.IO

Namespace W7MPCL

    Public Class Detect_x86orx64
        ''' <summary>"x64" on a 64-bit system, else "x86".</summary>
        Public Shared Function Detect_x86x64() As String
            Return If(Environment.Is64BitOperatingSystem, "x64", "x86")
        End Function
    End Class

    Public Class DetectWindowsVersion
        ''' <summary>Accepts Windows 7 (6.1) or later, and the Mono host on Unix.</summary>
        Public Shared Function WindowsVersionOK() As Boolean
            Dim os As OperatingSystem = Environment.OSVersion
            If os.Platform = PlatformID.Unix Then Return True
            Return os.Platform = PlatformID.Win32NT AndAlso os.Version >= New Version(6, 1)
        End Function
    End Class

    Public Class InstanceRunning
        ''' <summary>True when another copy of this program is already running.</summary>
        Public Shared Function InstanceRunning() As Boolean
            Return Process.GetProcessesByName(Process.GetCurrentProcess().ProcessName).Length > 1
        End Function
    End Class

    Public Class RegisterPWDOK
        ''' <summary>The registration check. No copy is registered here, so it always refuses.</summary>
        Public Shared Function RegisteredAndPasswordOK(ByVal form As Form) As Boolean
            Return False
        End Function
    End Class

    Public Class DotNetBarColorSchemeType
        ''' <summary>
        ''' Sets the colour scheme of the DotNetBar controls. Their stand-ins draw in the system
        ''' colours, so there is no other scheme to set.
        ''' </summary>
        Public Shared Sub SetDotNetBarColorSchemeStyle(ByVal manager As DevComponents.DotNetBar.StyleManager)
        End Sub
    End Class

    Public Class DPI
        ''' <summary>The screen's DPI over 96, so 1.5 at 144 DPI.</summary>
        Public Shared Function GetDPIScale() As Single
            Using g As Graphics = Graphics.FromHwnd(IntPtr.Zero)
                Return g.DpiX / 96.0F
            End Using
        End Function

        Public Shared Sub SetListViewColumnWidth(ByVal listView As ListView)
            Dim scale As Single = GetDPIScale()
            For Each column As ColumnHeader In listView.Columns
                column.Width = CInt(column.Width * scale)
            Next
        End Sub
    End Class

    Public Class FormSetting
        ''' <summary>
        ''' Scales the form's height by the screen's DPI scale; fitToScreen keeps it within the
        ''' screen's working area.
        ''' </summary>
        Public Shared Sub SetFormHeightByScreenScale(ByVal form As Form, ByVal fitToScreen As Boolean)
            Dim height As Integer = CInt(form.Height * DPI.GetDPIScale())
            If fitToScreen Then height = Math.Min(height, Screen.FromControl(form).WorkingArea.Height)
            form.Height = height
        End Sub
    End Class

    Public Class ShowHelpTip
        ''' <summary>Handler of BalloonTip.BalloonDisplaying: keeps the balloon on its screen.</summary>
        Public Shared Sub BalloonTip_BalloonDisplaying(ByVal sender As Object, ByVal e As EventArgs)
            Dim balloon As Form = CType(sender, Form)
            Dim area As Rectangle = Screen.FromPoint(balloon.Location).WorkingArea
            balloon.Left = Math.Max(area.Left, Math.Min(balloon.Left, area.Right - balloon.Width))
            balloon.Top = Math.Max(area.Top, Math.Min(balloon.Top, area.Bottom - balloon.Height))
        End Sub
    End Class

    Public Class ListViewMoveToNext
        ''' <summary>Removes the selected row and selects the one after it, or the new last row.</summary>
        Public Shared Sub DeleteMoveToNext(ByVal listView As ListView)
            If listView.SelectedItems.Count = 0 Then Exit Sub
            Dim index As Integer = listView.SelectedItems(0).Index
            listView.Items.RemoveAt(index)
            If listView.Items.Count = 0 Then Exit Sub
            Dim nextItem As ListViewItem = listView.Items(Math.Min(index, listView.Items.Count - 1))
            nextItem.Selected = True
            nextItem.Focused = True
            nextItem.EnsureVisible()
        End Sub
    End Class

    ''' <summary>Orders a ListView's rows by the text of one column.</summary>
    Public Class clsListViewItemSorter
        Implements IComparer

        Private ReadOnly column As Integer
        Private ReadOnly order As SortOrder

        Private Sub New(ByVal column As Integer, ByVal order As SortOrder)
            Me.column = column
            Me.order = order
        End Sub

        ''' <summary>Sorts by the clicked column; a second click on the same column reverses it.</summary>
        Public Shared Sub sortListView(ByVal listView As ListView, ByVal e As ColumnClickEventArgs)
            Dim last As clsListViewItemSorter = TryCast(listView.ListViewItemSorter, clsListViewItemSorter)
            Dim order As SortOrder = SortOrder.Ascending
            If last IsNot Nothing AndAlso last.column = e.Column AndAlso last.order = SortOrder.Ascending Then
                order = SortOrder.Descending
            End If
            listView.ListViewItemSorter = New clsListViewItemSorter(e.Column, order)
            listView.Sort()
        End Sub

        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements IComparer.Compare
            Dim result As Integer = String.Compare(CType(x, ListViewItem).SubItems(column).Text, CType(y, ListViewItem).SubItems(column).Text, StringComparison.CurrentCultureIgnoreCase)
            Return If(order = SortOrder.Descending, -result, result)
        End Function
    End Class

    Public Class ParseFilePath
        ''' <summary>
        ''' The program's path in a command line, after %VARIABLES% are expanded: the quoted part
        ''' when it starts with a quote, else the longest part before a space that names a file,
        ''' else its first word. "" when there is none.
        ''' </summary>
        Public Shared Function GetFileImagePathFromCommandLine(ByVal commandLine As String) As String
            Dim line As String = Environment.ExpandEnvironmentVariables(commandLine).Trim()
            If line.StartsWith("""") Then
                Dim closing As Integer = line.IndexOf(""""c, 1)
                Return If(closing < 0, line.Substring(1), line.Substring(1, closing - 1))
            End If
            Dim length As Integer = line.Length
            Do While length > 0
                If File.Exists(line.Substring(0, length)) Then Return line.Substring(0, length)
                length = line.LastIndexOf(" "c, length - 1)
            Loop
            Return line.Split(" "c)(0)
        End Function
    End Class

    Public Class MyClsIcon
        Public Enum IconSize
            SmallIcon16 = 16
        End Enum

        ''' <summary>
        ''' The icon of the file at path, or of iconFile when one is named, at the given size;
        ''' Nothing when it has none.
        ''' </summary>
        Public Shared Function GetDefaultIcon(ByVal path As String, ByVal size As IconSize, ByVal iconFile As String) As Icon
            Try
                Using large As Icon = Icon.ExtractAssociatedIcon(If(iconFile = "", path, iconFile))
                    Return New Icon(large, CInt(size), CInt(size))
                End Using
            Catch
                Return Nothing
            End Try
        End Function
    End Class

    ''' <summary>
    ''' Writes and reads shortcut files. The stand-in keeps a shortcut's fields as lines of text,
    ''' in the order that CreateShortcut takes them.
    ''' </summary>
    Public Class Shortcut
        Public Class ShortcutArguments
            Public Path As String = ""
            Public Argument As String = ""
            ''' <summary>The target's icon, read by GetShortcutArgs alone.</summary>
            Public LargeIcon As Icon
        End Class

        Public Shared Sub CreateShortcut(ByVal shortcutFile As String, ByVal targetPath As String, ByVal arguments As String,
                                         ByVal workingDirectory As String, ByVal iconIndex As Integer, ByVal iconPath As String,
                                         ByVal description As String, ByVal hotkey As Keys, ByVal windowStyle As ProcessWindowStyle,
                                         ByVal runAsAdministrator As Boolean)
            File.WriteAllLines(shortcutFile, {targetPath, arguments, workingDirectory, iconPath & "," & iconIndex,
                                              description, hotkey.ToString(), windowStyle.ToString(), runAsAdministrator.ToString()})
        End Sub

        Public Shared Function GetShortcutSimplyArgs(ByVal shortcutFile As String) As ShortcutArguments
            Dim lines As String() = File.ReadAllLines(shortcutFile)
            Return New ShortcutArguments With {.Path = lines(0), .Argument = lines(1)}
        End Function

        Public Shared Function GetShortcutArgs(ByVal shortcutFile As String) As ShortcutArguments
            Dim args As ShortcutArguments = GetShortcutSimplyArgs(shortcutFile)
            If File.Exists(args.Path) Then args.LargeIcon = Icon.ExtractAssociatedIcon(args.Path)
            Return args
        End Function
    End Class

End Namespace
