' Lets the user define a named run command that points at a file, a folder or a URL. The save
' handler validates the inputs, writes a .lnk shortcut into a Cmds folder beside the executable,
' and registers the command name through the app path manager. The radio button handlers enable
' only the input for the chosen kind. After a successful save, the shared main form reloads its
' command list and has its delete button disabled, so objCreatCommand must be assigned before Save
' is clicked.
Imports System.IO
Imports W7MPCL
Imports AppHost
Namespace RunShortcutCreator
Public Class frmAdd
    Private appPathManager As New AppPathRegistry.AppPathManager
    ''' <summary>
    ''' Shared, so every instance of this dialog reports back to the same main form.
    ''' </summary>
    Public Shared objCreatCommand As frmMain

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub frmAdd_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Preselects a style the Select Case in the save handler matches; text matching no case
        ' leaves objWindowMode at zero, which is ProcessWindowStyle.Normal.
        Me.CBWindowStatus.Text = "Normal"
    End Sub
    Private Sub btnXSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXSave.Click
        Dim objWindowMode As ProcessWindowStyle
        If Me.gfunc_ValidForm = False Then
            MessageBox.Show("Please re-input string!", My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        ' An exception while writing the shortcut or registering the name is shown, and the dialog
        ' stays open.
        Try
            '************************************************************************************************************
            'Save new shortcut 
            If Not Directory.Exists(Application.StartupPath & "\Cmds") Then
                ' Creates the folder on first use so the shortcut write has a target directory.
                Directory.CreateDirectory(Application.StartupPath & "\Cmds")
            End If
            Select Case Me.CBWindowStatus.Text
                Case "Normal"
                    objWindowMode = ProcessWindowStyle.Normal
                Case "Minimized"
                    objWindowMode = ProcessWindowStyle.Minimized
                Case "Maximized"
                    objWindowMode = ProcessWindowStyle.Maximized
                Case "Hidden"
                    objWindowMode = ProcessWindowStyle.Hidden
            End Select
            ' File and folder shortcuts share the same naming: command "notes" becomes
            ' Cmds\notes.lnk, with "notes" passed to CreateAppPath for both arguments.
            If Me.RBFile.Checked = True Then
                Shortcut.CreateShortcut(Application.StartupPath & "\Cmds\" & Me.txtCommand.Text & ".lnk", Me.txtFile.Text, Me.txtParameter.Text, "", 0, "", "", Keys.None, objWindowMode, False)
                Me.appPathManager.CreateAppPath(Me.txtCommand.Text, Me.txtCommand.Text)
            ElseIf Me.RBFolder.Checked = True Then
                Shortcut.CreateShortcut(Application.StartupPath & "\Cmds\" & Me.txtCommand.Text & ".lnk", Me.txtFolder.Text, Me.txtParameter.Text, "", 0, "", "", Keys.None, objWindowMode, False)
                Me.appPathManager.CreateAppPath(Me.txtCommand.Text, Me.txtCommand.Text)
            Else
                ' URL shortcuts get an html_ prefix, so command "docs" becomes Cmds\html_docs.lnk,
                ' and CreateAppPath receives "docs" and "html_docs" to match that file name.
                Shortcut.CreateShortcut(Application.StartupPath & "\Cmds\html_" & Me.txtCommand.Text & ".lnk", Me.txtURL.Text, Me.txtParameter.Text, "", 0, "", "", Keys.None, objWindowMode, False)
                Me.appPathManager.CreateAppPath(Me.txtCommand.Text, "html_" & Me.txtCommand.Text)
            End If
        Catch ex As Exception
            MessageBox.Show(ex.Message, My.Application.Info.Title, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End Try
        '************************************************************************************************************
        objCreatCommand.GetCommand()
        ' The main form's list is already reloaded here, so it shows the new command when this
        ' dialog closes.
        Me.Close()
        objCreatCommand.btnXDelete.Enabled = False
    End Sub

    Private Sub btnBrowseFile_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseFile.Click
        ' Each browse starts in Program Files, whatever folder was picked last time.
        Me.OpenFileDialog1.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.ProgramFiles).ToString
        If Me.OpenFileDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txtFile.Text = Me.OpenFileDialog1.FileName
        End If
    End Sub
    Private Sub btnBrowseFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnBrowseFolder.Click
        If Me.FolderBrowserDialog1.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
            Me.txtFolder.Text = Me.FolderBrowserDialog1.SelectedPath
        End If
    End Sub
    Private Sub RBFile_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBFile.CheckedChanged
        ' Each kind's handler ties its input's Enabled state to its radio button, so only the
        ' selected kind's target can be edited.
        Me.txtFile.Enabled = Me.RBFile.Checked
        Me.btnBrowseFile.Enabled = Me.RBFile.Checked
    End Sub
    Private Sub RBFolder_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBFolder.CheckedChanged
        Me.txtFolder.Enabled = Me.RBFolder.Checked
        Me.btnBrowseFolder.Enabled = Me.RBFolder.Checked
    End Sub
    Private Sub RBURL_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles RBURL.CheckedChanged
        Me.txtURL.Enabled = Me.RBURL.Checked
    End Sub
    Private Function gfunc_ValidForm() As Boolean
        If Me.txtCommand.Text = "" Then
            ' An empty name, or an empty target for the selected kind, fails validation.
            Return False
        End If
        ' Only the target of the checked kind is tested; leftover text in the other kinds' boxes
        ' neither blocks nor affects the save.
        If Me.RBFile.Checked = True AndAlso Me.txtFile.Text = "" Then
            Return False
        End If
        If Me.RBFolder.Checked = True AndAlso Me.txtFolder.Text = "" Then
            Return False
        End If
        If Me.RBURL.Checked = True AndAlso Me.txtURL.Text = "" Then
            Return False
        End If
        ' With a name present and the selected kind's target filled in, saving may proceed.
        Return True
    End Function

    Private Sub btnXCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnXCancel.Click
        ' Closing without saving leaves the Cmds folder and the main form untouched.
        Me.Close()
    End Sub

End Class
End Namespace
