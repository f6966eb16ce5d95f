Imports System.IO
Imports RunShortcutCreator

''' <summary>
''' Each test starts with Machine.Reset and opens its own frmMain through OpenMainWindow, because
''' all of them share HKLM, the Cmds folder and the work folder; the assembly's CollectionBehavior
''' keeps them from running at once.
''' </summary>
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
        ' Sub-items run command, target, origin, status, key name; the command is the key name
        ' cp.exe without .exe.
        Assert.Equal({"cp", "/bin/cp", "Системный", "Да", "cp.exe"}, cp.SubItems.Cast(Of ListViewItem.ListViewSubItem)().Select(Function(s) s.Text))
        Assert.True(cp.ImageIndex >= 0)
        ' Rows from the App Paths view carry "x86" in Tag and rows from the Wow6432Node view carry
        ' "x64", as old shows below.
        Assert.Equal("x86", cp.Tag)
        ' A target that does not exist changes the status text and turns the row red.
        Assert.Equal({"Системный", "Удаляемый"}, {Row(form, "gone").SubItems(2).Text, Row(form, "gone").SubItems(3).Text})
        Assert.Equal(Color.Red, Row(form, "gone").ForeColor)
        Assert.Equal({"", "Удаляемый"}, {Row(form, "blank").SubItems(2).Text, Row(form, "blank").SubItems(3).Text})
        Assert.Equal({"My Shortcut", "Да"}, {Row(form, "own").SubItems(2).Text, Row(form, "own").SubItems(3).Text})
        Dim old As ListViewItem = Row(form, "old")
        Assert.Equal({"Compatible x86", "Да", "x64"}, {old.SubItems(2).Text, old.SubItems(3).Text, old.Tag})
        ' The Wow6432Node rows are listed after the App Paths rows, so old is last.
        Assert.Equal(old, form.livAppPath.Items(form.livAppPath.Items.Count - 1))

        AddEntry(AppPaths, "new.exe", "/bin/cp")
        Raise(form.btnXRefresh, "OnClick")
        ' cp, gone, blank and own in App Paths plus old in Wow6432Node make five rows; new.exe
        ' makes six after Refresh.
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
        ' The URL shortcut is saved as html_site.lnk, while its key stays site.exe.
        Assert.Equal("http://localhost/", W7MPCL.Shortcut.GetShortcutSimplyArgs(Path.Combine(Cmds, "html_site.lnk")).Path)
        Using key As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(AppPaths & "\site.exe")
            ' The key's default value is the full shortcut path, and its path value is the Cmds
            ' folder.
            Assert.Equal(Application.StartupPath & "\Cmds\html_site.lnk", key.GetValue(""))
            Assert.Equal(Application.StartupPath & "\Cmds", key.GetValue("path"))
        End Using
        Assert.True(HasEntry(AppPaths, "copy.exe") AndAlso HasEntry(AppPaths, "docs.exe"))
        ' Sorting first makes this test independent of the list's row order.
        Assert.Equal({"copy", "docs", "site"}, form.livAppPath.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text).OrderBy(Function(t) t))
    End Sub

    <Fact>
    Public Sub AddRefusesAnEmptyNameOrTargetAndReportsAShortcutItCannotWrite()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        Dim refusals As New List(Of String)
        ' The outer answer fills frmAdd; each Save raises a message box, so a new timer is armed
        ' before every click, because each timer disposes itself after its first answer.
        WhenDialogShows(
            Sub(dialog)
                Dim add As frmAdd = CType(dialog, frmAdd)
                ' An empty name; then an empty file; then an empty folder beside a filled file box;
                ' then a name whose shortcut file can't be written, as its folder "a" doesn't exist.
                For Each fill As Action In {Sub() add.txtFile.Text = "/bin/cp",
                                            Sub()
                                                add.txtCommand.Text = "x"
                                                add.txtFile.Text = ""
                                            End Sub,
                                            Sub()
                                                add.txtFile.Text = "/bin/cp"
                                                add.RBFolder.Checked = True
                                            End Sub,
                                            Sub()
                                                add.txtCommand.Text = "a/b"
                                                add.RBFile.Checked = True
                                            End Sub}
                    fill()
                    WhenDialogShows(Sub(message)
                                        refusals.Add(message.Text)
                                        message.DialogResult = DialogResult.OK
                                    End Sub)
                    ' This returns only after the message box's modal loop ends, which the inner
                    ' answer triggers by setting its DialogResult.
                    Raise(add.btnXSave, "OnClick")
                Next
                ' Cancel closes frmAdd, so the Add click on frmMain below can return.
                Raise(add.btnXCancel, "OnClick")
            End Sub)
        Raise(form.btnXAdd, "OnClick")

        ' One refusal for each of the four fills.
        Assert.Equal(4, refusals.Count)
        ' Cmds may not exist at all, or it must be empty.
        Assert.False(Directory.Exists(Cmds) AndAlso Directory.GetFileSystemEntries(Cmds).Any())
        Assert.Empty(Microsoft.Win32.Registry.LocalMachine.OpenSubKey(AppPaths).GetSubKeyNames())
    End Sub

    <Fact>
    Public Sub ExecuteRunsAnOwnShortcutsFileWithItsParameters()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        Dim copied As String = WorkFile("copied.txt")
        ' The parameters become cp's source and destination; the copy happens in a separate
        ' process, so Eventually polls for up to ten seconds.
        AddShortcut(form, "copy", "file", "/bin/cp", WorkFile("source.txt", "source") & " " & copied)
        SelectRow(form, "copy")
        ' Selecting the row enables Execute only because OpenMainWindow created the list's handle.
        Assert.True(form.btnXExecute.Enabled)
        Raise(form.btnXExecute, "OnClick")
        Assert.True(Eventually(Function() File.Exists(copied)))
    End Sub

    <Fact>
    Public Sub ExecuteOpensAFolderInExplorerRunsASystemCommandAndNeedsAPath()
        Machine.Reset()
        AddEntry(AppPaths, "cpy.exe", "/bin/cp " & WorkFile("a.txt", "a") & " " & WorkFile("b.txt"))
        AddEntry(AppPaths, "blank.exe", "")
        Dim form As frmMain = OpenMainWindow()
        Dim folder As String = Directory.CreateDirectory(Path.Combine(Work, "files", "folder")).FullName
        AddShortcut(form, "docs", "folder", folder)

        ' The explorer stand-in lists the folder, which moves its last access time.
        Directory.SetLastAccessTime(folder, Date.Now.AddDays(-2))
        SelectRow(form, "docs")
        ' A double click on a row runs it, just as the Execute button does.
        Raise(form.livAppPath, "OnDoubleClick")
        ' The access time was set two days back, so any time after yesterday shows that the folder
        ' was listed.
        Assert.True(Eventually(Function() Directory.GetLastAccessTime(folder) > Date.Now.AddDays(-1)))

        SelectRow(form, "cpy")
        Raise(form.btnXExecute, "OnClick")
        ' b.txt is only returned as a path, never written, so it exists only if the key's command
        ' line ran.
        Assert.True(Eventually(Function() File.Exists(WorkFile("b.txt"))))

        SelectRow(form, "blank")
        ' An entry with an empty target leaves Execute disabled.
        Assert.False(form.btnXExecute.Enabled)
    End Sub

    <Fact>
    Public Sub DeleteRemovesTheKeyTheShortcutAndTheRowThenSelectsTheNext()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        AddShortcut(form, "site", "url", "http://localhost/")
        ' The row for tool.v2 is looked up as tool, while its key stays tool.v2.exe.
        AddShortcut(form, "tool.v2", "file", "/bin/cp")
        For Each command As String In {"site", "tool"}
            SelectRow(form, command)
            WhenDialogShows(Sub(question) question.DialogResult = DialogResult.Yes)
            Raise(form.btnXDelete, "OnClick")
            ' After each delete, the row that follows is selected; with one row left, that row is
            ' the first.
            Assert.True(form.livAppPath.Items.Count = 0 OrElse form.livAppPath.Items(0).Selected)
        Next

        Assert.False(HasEntry(AppPaths, "site.exe") OrElse HasEntry(AppPaths, "tool.v2.exe"))
        Assert.Empty(Directory.GetFiles(Cmds))
        Assert.Empty(form.livAppPath.Items)
    End Sub

    <Fact>
    Public Sub DeleteTakesTheKeyFromTheRowsViewAndNoKeepsEverything()
        Machine.Reset()
        AddEntry(AppPaths, "old.exe", "/bin/cp")
        AddEntry(Wow6432AppPaths, "old.exe", "/bin/cp")
        Dim form As frmMain = OpenMainWindow()
        ' Row 1 is the Wow6432Node copy, since those rows come last.
        form.livAppPath.Items(1).Selected = True
        ' Answering No leaves both rows and both keys in place.
        WhenDialogShows(Sub(question) question.DialogResult = DialogResult.No)
        Raise(form.btnXDelete, "OnClick")
        Assert.Equal(2, form.livAppPath.Items.Count)
        Assert.True(HasEntry(Wow6432AppPaths, "old.exe"))

        WhenDialogShows(Sub(question) question.DialogResult = DialogResult.Yes)
        Raise(form.btnXDelete, "OnClick")
        Assert.False(HasEntry(Wow6432AppPaths, "old.exe"))
        Assert.True(HasEntry(AppPaths, "old.exe"))
        ' Only the App Paths row remains, so deleting removed the key from the selected row's view
        ' alone.
        Assert.Equal("x86", form.livAppPath.Items.Cast(Of ListViewItem)().Single().Tag)
    End Sub

    <Fact>
    Public Sub AColumnClickSortsByThatColumnAndASecondReversesIt()
        Machine.Reset()
        ' Names and paths run in opposite orders, so a sort on column 0 and a sort on column 1
        ' give different results.
        AddEntry(AppPaths, "b.exe", "/bin/b")
        AddEntry(AppPaths, "a.exe", "/bin/c")
        AddEntry(AppPaths, "c.exe", "/bin/a")
        Dim form As frmMain = OpenMainWindow()
        Dim commands As Func(Of String) = Function() String.Join(",", form.livAppPath.Items.Cast(Of ListViewItem)().Select(Function(item) item.Text))
        Raise(form.livAppPath, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal("a,b,c", commands())
        Raise(form.livAppPath, "OnColumnClick", New ColumnClickEventArgs(0))
        Assert.Equal("c,b,a", commands())
        ' A new column sorts ascending: /bin/a, /bin/b, /bin/c are c, b, a.
        Raise(form.livAppPath, "OnColumnClick", New ColumnClickEventArgs(1))
        Assert.Equal("c,b,a", commands())
    End Sub

    <Fact>
    Public Sub ThePointerRestingOnTheHelpPictureShowsItsCaptionAndText()
        Machine.Reset()
        Dim form As frmMain = OpenMainWindow()
        ' The hover builds a balloon form titled with the caption, whose first control is a label
        ' holding the text.
        Raise(form.picHelp, "OnMouseHover")
        Dim balloon As Form = Application.OpenForms.Cast(Of Form)().Single(Function(f) f.Text = HelpCaption)
        Assert.Equal(HelpText, balloon.Controls(0).Text)
        ' MouseLeave closes the balloon, so it leaves Application.OpenForms.
        Raise(form.picHelp, "OnMouseLeave")
        Assert.DoesNotContain(balloon, Application.OpenForms.Cast(Of Form)())
    End Sub
End Class
