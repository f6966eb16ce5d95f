Imports System.IO
Imports System.Reflection
Imports Microsoft.Win32
Imports RunShortcutCreator

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' What the tests share: HKLM in a folder of their own (MONO_REGISTRY_PATH, read by Mono at its
''' first use of HKLM), the two App Paths views, and frmMain opened behind its registration check.
''' </summary>
Module Machine
    Public Const AppPaths As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\App Paths"
    Public Const Wow6432AppPaths As String = "SOFTWARE\Wow6432Node\Microsoft\Windows\CurrentVersion\App Paths"
    Public ReadOnly Work As String = Path.Combine(Path.GetTempPath(), "run-shortcut-tests")
    Public ReadOnly Cmds As String = Path.Combine(Application.StartupPath, "Cmds")

    Sub New()
        If Directory.Exists(Work) Then Directory.Delete(Work, True)
        Directory.CreateDirectory(Work)
        Environment.SetEnvironmentVariable("MONO_REGISTRY_PATH", Path.Combine(Work, "registry"))
    End Sub

    ''' <summary>Empties both App Paths views, the Cmds folder and the work folder.</summary>
    Sub Reset()
        For Each view As String In {AppPaths, Wow6432AppPaths}
            Registry.LocalMachine.DeleteSubKeyTree(view, False)
            Registry.LocalMachine.CreateSubKey(view).Close()
        Next
        For Each folder As String In {Cmds, Path.Combine(Work, "files")}
            If Directory.Exists(folder) Then Directory.Delete(folder, True)
        Next
        Directory.CreateDirectory(Path.Combine(Work, "files"))
    End Sub

    ''' <summary>A path in the work folder, written with text when text is given.</summary>
    Function WorkFile(ByVal name As String, Optional ByVal text As String = Nothing) As String
        Dim file As String = Path.Combine(Work, "files", name)
        If text IsNot Nothing Then IO.File.WriteAllText(file, text)
        Return file
    End Function

    Sub AddEntry(ByVal view As String, ByVal name As String, ByVal defaultValue As String)
        Using key As RegistryKey = Registry.LocalMachine.CreateSubKey(view & "\" & name)
            key.SetValue("", defaultValue)
        End Using
    End Sub

    Function HasEntry(ByVal view As String, ByVal name As String) As Boolean
        Using key As RegistryKey = Registry.LocalMachine.OpenSubKey(view & "\" & name)
            Return key IsNot Nothing
        End Using
    End Function

    Public Const HelpCaption As String = "Что такое создатель Ярлыка Выполнения?"
    Public Const HelpText As String = "Здесь можно создать или удалить ввод ярлыка, который выполним по запуску диалогового окна (Win + R) расположенного в Меню ""Пуск"". Эти ярлыки помогут Вам выполнить файлы, быстро открыть папки и URL."

    ''' <summary>
    ''' Creates frmMain and runs the lines of frmMain_Load after its registration check, which
    ''' refuses here. The form is not shown, as showing it would run that check.
    ''' </summary>
    Function OpenMainWindow() As frmMain
        Dim form As New frmMain()
        ' The list gets its window handle, so that selecting a row raises SelectedIndexChanged.
        Dim handle As IntPtr = form.livAppPath.Handle
        W7MPCL.DotNetBarColorSchemeType.SetDotNetBarColorSchemeStyle(New DevComponents.DotNetBar.StyleManager)
        GetType(frmMain).GetMethod("adjustSizeToScreenScaleSize", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, Nothing)
        form.HelpBalloon.SetBalloonCaption(form.picHelp, HelpCaption)
        form.HelpBalloon.SetBalloonText(form.picHelp, HelpText)
        AddHandler form.HelpBalloon.BalloonDisplaying, AddressOf W7MPCL.ShowHelpTip.BalloonTip_BalloonDisplaying
        frmAdd.objCreatCommand = form
        form.GetCommand()
        W7MPCL.FormSetting.SetFormHeightByScreenScale(form, True)
        Return form
    End Function

    ''' <summary>Raises a control's event as Windows Forms does, through its On... method.</summary>
    Sub Raise(ByVal control As Control, ByVal onEvent As String, Optional ByVal e As EventArgs = Nothing)
        control.GetType().GetMethod(onEvent, BindingFlags.Instance Or BindingFlags.NonPublic Or BindingFlags.Public).Invoke(control, {If(e, EventArgs.Empty)})
    End Sub

    Function Row(ByVal form As frmMain, ByVal command As String) As ListViewItem
        Return form.livAppPath.Items.Cast(Of ListViewItem)().Single(Function(item) item.Text = command)
    End Function

    Sub SelectRow(ByVal form As frmMain, ByVal command As String)
        Row(form, command).Selected = True
    End Sub

    ''' <summary>
    ''' Hands the next modal window (frmAdd or a message box) to answer once it shows, from a timer
    ''' that ticks in its modal loop; the answer must close it.
    ''' </summary>
    Sub WhenDialogShows(ByVal answer As Action(Of Form))
        Dim timer As New Timer With {.Interval = 50}
        AddHandler timer.Tick,
            Sub()
                Dim dialog As Form = Application.OpenForms.Cast(Of Form)().LastOrDefault(Function(f) f.Modal)
                If dialog Is Nothing Then Return
                timer.Dispose()
                answer(dialog)
            End Sub
        timer.Start()
    End Sub

    ''' <summary>Adds a shortcut through frmMain's Add button and frmAdd's Save button.</summary>
    Sub AddShortcut(ByVal form As frmMain, ByVal command As String, ByVal kind As String, ByVal target As String,
                    Optional ByVal parameters As String = "", Optional ByVal windowMode As String = "Normal")
        WhenDialogShows(
            Sub(dialog)
                Dim add As frmAdd = CType(dialog, frmAdd)
                add.txtCommand.Text = command
                Select Case kind
                    Case "file" : add.RBFile.Checked = True : add.txtFile.Text = target
                    Case "folder" : add.RBFolder.Checked = True : add.txtFolder.Text = target
                    Case "url" : add.RBURL.Checked = True : add.txtURL.Text = target
                End Select
                add.txtParameter.Text = parameters
                add.CBWindowStatus.Text = windowMode
                Raise(add.btnXSave, "OnClick")
            End Sub)
        Raise(form.btnXAdd, "OnClick")
    End Sub

    ''' <summary>Waits up to ten seconds for what a started program does.</summary>
    Function Eventually(ByVal condition As Func(Of Boolean)) As Boolean
        Dim clock As Stopwatch = Stopwatch.StartNew()
        Do Until condition()
            If clock.ElapsedMilliseconds > 10000 Then Return False
            Threading.Thread.Sleep(100)
        Loop
        Return True
    End Function
End Module
