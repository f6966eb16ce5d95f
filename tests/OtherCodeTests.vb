Imports System.Globalization
Imports System.Threading
Imports Microsoft.Win32
Imports ResourceLoading
Imports RunShortcutCreator

''' <summary>The two calls that other code makes: load_resources and BackupDirectory.</summary>
Public Class OtherCodeTests
    <Fact>
    Public Sub LoadResourcesGivesAFormItsCulturesTextsAndListItems()
        ' Both cultures are saved here so the Finally block can restore them, since later tests on
        ' this thread would otherwise run under ru-RU.
        Dim culture As CultureInfo = Thread.CurrentThread.CurrentCulture, uiCulture As CultureInfo = Thread.CurrentThread.CurrentUICulture
        Try
            ' The culture and the UI culture are both switched, so the assertions hold whichever
            ' of the two the loader reads.
            Thread.CurrentThread.CurrentCulture = New CultureInfo("ru-RU")
            Thread.CurrentThread.CurrentUICulture = New CultureInfo("ru-RU")
            Dim localized As New LocalizedForm(), plain As New PlainForm()
            ComponentResourceLoader.load_resources(localized)
            ' The same ru-RU culture is active for PlainForm, which is still expected to keep its
            ' English texts.
            ComponentResourceLoader.load_resources(plain)

            ' Comparing arrays checks the title, the label and both list items, in order, with one
            ' assertion.
            Assert.Equal({"Форма", "Привет", "один", "два"}, {localized.Text, localized.Label1.Text, localized.List1.Items(0), localized.List1.Items(1)})
            Assert.Equal({"Form", "Hello", "one", "two"}, {plain.Text, plain.Label1.Text, plain.List1.Items(0), plain.List1.Items(1)})
        Finally
            Thread.CurrentThread.CurrentCulture = culture
            Thread.CurrentThread.CurrentUICulture = uiCulture
        End Try
    End Sub

    <Fact>
    Public Sub BackupDirectoryIsTheProgramsFolderUntilAValueIsStored()
        Dim configKey As String = W10MPCL.SoftwareInfo.SubProgramRegistryConfigKey
        ' Deleting the key first, with False so a missing key raises no error, makes the getter
        ' start with no stored value.
        Registry.CurrentUser.DeleteSubKeyTree(configKey, False)
        Try
            Assert.Equal(Application.StartupPath, Module_Main.BackupDirectory)
            ' Setting the property is expected to write a value named BackupDirectory under the
            ' config key, which the next lines read back.
            Module_Main.BackupDirectory = Machine.Work
            Using key As RegistryKey = Registry.CurrentUser.OpenSubKey(configKey)
                Assert.Equal(Machine.Work, key.GetValue("BackupDirectory"))
            End Using
            Assert.Equal(Machine.Work, Module_Main.BackupDirectory)
        Finally
            Registry.CurrentUser.DeleteSubKeyTree(configKey, False)
        End Try
    End Sub
End Class
