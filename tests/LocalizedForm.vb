''' <summary>
''' A form for load_resources: LocalizedForm.resx holds its texts and list items, and
''' LocalizedForm.ru-RU.resx the Russian ones.
''' </summary>
Public Class LocalizedForm
    Inherits Form

    Friend Label1 As New Label With {.Name = "Label1", .Text = "Hello"}
    Friend List1 As New ComboBox With {.Name = "List1"}

    Public Sub New()
        Text = "Form"
        List1.Items.AddRange({"one", "two"})
        Controls.AddRange({Label1, List1})
    End Sub
End Class

''' <summary>The same form under a type that has no resources.</summary>
Public Class PlainForm
    Inherits LocalizedForm
End Class
