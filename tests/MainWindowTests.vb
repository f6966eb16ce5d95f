Imports System.IO
Imports RunShortcutCreator

Public Class MainWindowTests
    <Fact>
    Public Sub ListShowsEachEntryWithItsOriginAndStatus()
        Machine.Reset()
        AddEntry(AppPaths, "cp.exe", "/bin/cp")
        AddEntry(AppPaths, "gone.exe", "/nowhere/gone")
        AddEntry(AppPaths, "blank.exe", "")
        AddEntry(Wow6432AppPaths, "old.exe", "/bin/cp")
        Directory.CreateDirectory(Cmds)
        W7MPCL.Shortcut.CreateShortcut(Path.Combine(Cmds, "own.lnk"), Work, "", "", 0, "", "", Keys.None, ProcessWindowStyle.Normal, False)
        Call New AppHost.AppPathRegistry.AppPathManager().CreateAppPath("own", "own")
        Dim form As frmMain = OpenMainWindow()

        Dim cp As ListViewItem = Row(form, "cp")
        Assert.Equal({"cp", "/bin/cp", "Системный", "Да", "cp.exe"}, cp.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
        Assert.True(cp.ImageIndex >= 0)
        Assert.Equal("x86", cp.Tag)
        Assert.Equal({"Системный", "Удаляемый"}, {Row(form, "gone").SubItems(2).Text, Row(form, "gone").SubItems(3).Text})
        Assert.Equal(Color.Red, Row(form, "gone").ForeColor)
        Assert.Equal({"", "Удаляемый"}, {Row(form, "blank").SubItems(2).Text, Row(form, "blank").SubItems(3).Text})
        Assert.Equal({"My Shortcut", "Да"}, {Row(form, "own").SubItems(2).Text, Row(form, "own").SubItems(3).Text})
        Dim old As ListViewItem = Row(form, "old")
        Assert.Equal({"Compatible x86", "Да", "x64"}, {old.SubItems(2).Text, old.SubItems(3).Text, old.Tag})
        Assert.Equal(old, form.livAppPath.Items(form.livAppPath.Items.Count - 1))

        AddEntry(AppPaths, "new.exe", "/bin/cp")
        Raise(form.btnXRefresh, "OnClick")
        Assert.Equal(6, form.livAppPath.Items.Count)
    End Sub

    <Fact>
    Public Sub AddWritesTheShortcutAndItsKeyForEachKindOfTarget()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        AddShortcut(form, "copy", "file", "/bin/cp", "a b", "Minimized")
        AddShortcut(form, "docs", "folder", Work)
        AddShortcut(form, "site", "url", "http://localhost/")

        Dim copy As W7MPCL.Shortcut.ShortcutArguments = W7MPCL.Shortcut.GetShortcutSimplyArgs(Path.Combine(Cmds, "copy.lnk"))
        Assert.Equal({"/bin/cp", "a b"}, {copy.Path, copy.Argument})
        Assert.Contains("Minimized", File.ReadAllText(Path.Combine(Cmds, "copy.lnk")))
        Assert.Equal(Work, W7MPCL.Shortcut.GetShortcutSimplyArgs(Path.Combine(Cmds, "docs.lnk")).Path)
        Assert.Equal("http://localhost/", W7MPCL.Shortcut.GetShortcutSimplyArgs(Path.Combine(Cmds, "html_site.lnk")).Path)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(AppPaths & "\site.exe")
            Assert.Equal(Application.StartupPath & "\Cmds\html_site.lnk", key.GetValue(""))
            Assert.Equal(Application.StartupPath & "\Cmds", key.GetValue("path"))
        End Using
        Assert.True(HasEntry(AppPaths, "copy.exe") AndAlso HasEntry(AppPaths, "docs.exe"))
        Assert.Equal({"copy", "docs", "site"}, form.livAppPath.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyNameOrAnEmptyTargetForTheChosenKind()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        Dim refusals As New List(Of String)
        WhenDialogShows(
            Sub(dialog)
                Dim add As frmAdd = CType(dialog, frmAdd)
                ' An empty name; then an empty file; then an empty folder beside a filled file box.
                For Each fill As Action In {Sub() add.txtFile.Text = "/bin/cp",
                                            Sub()
                                                add.txtCommand.Text = "x"
                                                add.txtFile.Text = ""
                                            End Sub,
                                            Sub()
                                                add.txtFile.Text = "/bin/cp"
                                                add.RBFolder.Checked = True
                                            End Sub}
                    fill()
                    WhenDialogShows(Sub(message)
                                        refusals.Add(message.Text)
                                        message.DialogResult = DialogResult.OK
                                    End Sub)
                    Raise(add.btnXSave, "OnClick")
                Next
                Raise(add.btnXCancel, "OnClick")
            End Sub)
        Raise(form.btnXAdd, "OnClick")

        Assert.Equal(3, refusals.Count)
        Assert.False(Directory.Exists(Cmds) AndAlso Directory.GetFiles(Cmds).Any())
        Assert.Empty(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(AppPaths).GetSubKeyNames())
    End Sub
End Class
