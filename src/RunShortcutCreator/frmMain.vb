' Shows a list of app-path entries and lets the user run, delete, add or reload them.
' AppPathManager fills the livAppPath list view and the IconList image list, and it also deletes
' the registry entry and the shortcut file behind a row. During startup the form stays hidden
' while it runs its checks, sets the icon size for the screen scale, loads the entries and sets
' its height. The form then gives itself to frmAdd through a shared field, so the add dialog can
' reach this window. Each button handler reads the first selected row by its column positions.
Imports W7MPCL
Imports AppHost
Imports ResourceLoading

Namespace RunShortcutCreator
Public Class frmMain


    Dim appPathManager As New AppPathRegistry.AppPathManager
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The form stays hidden until the layout and list are ready, and it is shown again at the
        ' end of Load.
        Me.Visible = False

        Me.Text = My.Application.Info.Title & " v" & CStr(My.Application.Info.Version.Major) & "." & CStr(My.Application.Info.Version.Minor)

        '' Checks version of system and password
        If Not W7MPCL.DetectWindowsVersion.WindowsVersionOK() OrElse W7MPCL.InstanceRunning.InstanceRunning() OrElse Not W7MPCL.RegisterPWDOK.RegisteredAndPasswordOK(Me) Then
            End
        End If

        ' If any of these three checks fails, End stops the whole application at once, before any
        ' list is loaded.
        W7MPCL.DotNetBarColorSchemeType.SetDotNetBarColorSchemeStyle(New DevComponents.DotNetBar.StyleManager)

        ' Sets form size to the screen scale size
        adjustSizeToScreenScaleSize()

        Dim Body As String

        Body = "Здесь можно создать или удалить ввод ярлыка, который выполним по запуску диалогового окна (Win + R) расположенного в Меню ""Пуск"". Эти ярлыки помогут Вам выполнить файлы, быстро открыть папки и URL."


        HelpBalloon.SetBalloonCaption(picHelp, "Что такое создатель Ярлыка Выполнения?")
        HelpBalloon.SetBalloonText(picHelp, Body)
        AddHandler HelpBalloon.BalloonDisplaying, AddressOf ShowHelpTip.BalloonTip_BalloonDisplaying

        ' This is set before any frmAdd is opened from btnXAdd_Click, so every dialog instance
        ' finds this form.
        frmAdd.objCreatCommand = Me

        GetCommand()

        ' Sets form Height By Screen Scale
        FormSetting.SetFormHeightByScreenScale(Me, True)

        Me.Visible = True

    End Sub

    ''' <summary>
    ''' Resets screen scale size to the form
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub adjustSizeToScreenScaleSize()

        ' For example, a 16x16 icon size at a scale of 1.5 becomes 24x24. This runs before
        ' GetCommand fills the list and its icons.
        Dim dpiScale As Single = DPI.GetDPIScale
        DPI.SetListViewColumnWidth(livAppPath)
        Me.IconList.ImageSize = New Size(CInt(IconList.ImageSize.Width * dpiScale), CInt(IconList.ImageSize.Height * dpiScale))

    End Sub

    Private Sub frmMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

        ' Columns are fitted to their content only when the window is maximized and has rows. Any
        ' error here is ignored.
        Try
            ' set the width of any item according to item width
            If Me.WindowState = FormWindowState.Maximized AndAlso Me.livAppPath.Items.Count > 0 Then
                Me.livAppPath.AutoResizeColumns(ColumnHeaderAutoResizeStyle.ColumnContent)
            End If
        Catch
        End Try


    End Sub

    Private Sub btnXRefresh_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXRefresh.Click

        GetCommand()

    End Sub

    ''' <summary>
    ''' The list is cleared first so that a reload does not leave duplicate rows.
    ''' </summary>
    Public Sub GetCommand()
        ' Kill old items
        livAppPath.Items.Clear()

        appPathManager.LoadAppPaths(Me.livAppPath, Me.IconList)

    End Sub

    Private Sub btnXExecute_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXExecute.Click

        Me.Cursor = Cursors.WaitCursor

        Try
            ' Rows marked "My Shortcut" in column 2 stand for a shortcut file of the same name in
            ' the Cmds folder under the startup path. Only the file name from column 1 is used.
            If Me.livAppPath.SelectedItems(0).SubItems(2).Text = "My Shortcut" Then
                Dim strMyShortCutPath As String = Application.StartupPath & "\Cmds\" & IO.Path.GetFileName(Me.livAppPath.SelectedItems(0).SubItems(1).Text)

                Dim retArg As Shortcut.ShortcutArguments = Shortcut.GetShortcutSimplyArgs(strMyShortCutPath)
                Dim targetPath As String = retArg.Path
                Dim targetArgs As String = retArg.Argument

                ' If the shortcut has no target, nothing is launched.
                If targetPath = "" Then
                    Exit Try
                End If

                ' A folder target opens in Explorer. A file target runs with its arguments joined
                ' by a space. A target that is neither a folder nor a file does nothing.
                If IO.Directory.Exists(targetPath) Then
                    Process.Start("explorer", "/e, " & targetPath)
                ElseIf IO.File.Exists(targetPath) Then

                    If targetArgs <> "" Then
                        Shell(retArg.Path & " " & targetArgs, AppWinStyle.NormalFocus)
                    Else
                        Shell(retArg.Path, AppWinStyle.NormalFocus)
                    End If
                End If
            Else
                ' All other rows pass the column 1 text straight to Shell.
                Shell(Me.livAppPath.SelectedItems(0).SubItems(1).Text, AppWinStyle.NormalFocus)
            End If
        Catch ex As Exception
            ' Any failure, including a missing selection, is shown as a message, and the cursor is
            ' still reset below.
            MessageBox.Show(ex.Message)
        End Try

        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnXDelete_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXDelete.Click

        If livAppPath.SelectedItems.Count > 0 Then
            If MessageBox.Show("Вы уверены удалить запись " & Me.livAppPath.SelectedItems(0).Text & " ?", My.Application.Info.Title, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = DialogResult.Yes Then
                ' The Tag and column 4 identify the entry. The row is moved only after both
                ' deletes, because those calls still read the selected row.
                appPathManager.DeleteAppPath(livAppPath.SelectedItems(0).Tag.ToString(), livAppPath.SelectedItems(0).SubItems(4).Text)
                If Me.livAppPath.SelectedItems(0).SubItems(2).Text = "My Shortcut" Then
                    appPathManager.DeleteShortcut(IO.Path.GetFileNameWithoutExtension(Me.livAppPath.SelectedItems(0).SubItems(1).Text))
                End If
                ListViewMoveToNext.DeleteMoveToNext(livAppPath)
            End If
        End If

    End Sub

    Private Sub btnXAdd_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXAdd.Click

        Dim objclsAdd As New frmAdd()
        objclsAdd.ShowDialog()

    End Sub

    Private Sub btnXClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXClose.Click

        Me.Close()

    End Sub

    Private Sub livAppPath_ColumnClick(ByVal sender As Object, ByVal e As System.Windows.Forms.ColumnClickEventArgs) Handles livAppPath.ColumnClick

        clsListViewItemSorter.sortListView(livAppPath, e)

    End Sub

    Private Sub livAppPath_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles livAppPath.SelectedIndexChanged

        If livAppPath.SelectedItems.Count > 0 Then

            btnXDelete.Enabled = True
            ' Delete is enabled for any selected row, but Execute is enabled only when column 1
            ' holds a target.
            Dim targetEmpty As Boolean = livAppPath.SelectedItems(0).SubItems(1).Text = ""

            ' for shortcut
            If targetEmpty = False Then
                btnXExecute.Enabled = True
            Else
                btnXExecute.Enabled = False
            End If
        Else
            btnXDelete.Enabled = False
            btnXExecute.Enabled = False

        End If

    End Sub

    Private Sub livAppPath_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles livAppPath.DoubleClick

        If livAppPath.SelectedItems.Count > 0 Then
            ' The click handler ignores its sender and e, so Nothing is passed to it.
            btnXExecute_Click(Nothing, Nothing)
        End If

    End Sub

End Class
End Namespace
