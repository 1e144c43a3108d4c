''' <summary>
''' Asked at the start while no language is stored: one button per flag of AppResources. Language
''' holds the culture name of the button clicked, or "" when the window is closed without a choice.
''' </summary>
Public Class LanguageForm
    Inherits System.Windows.Forms.Form

    Public Language As String = ""

    Public Sub New()
        Text = "Language"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MaximizeBox = False
        MinimizeBox = False
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(300, 246)
        Controls.Add(New Label With {.Text = "Choose the language of the program:", .Location = New Point(12, 10), .AutoSize = True})
        Dim choices(,) As Object = {{AppResources.en_us, "English", "en-US"}, {AppResources.German, "German", "de-DE"},
            {AppResources.France, "French", "fr-FR"}, {AppResources.Spain, "Spanish", "es-ES"},
            {AppResources.Italy, "Italian", "it-IT"}, {AppResources.Brazil, "Portuguese (Brazil)", "pt-BR"},
            {AppResources.Russia, "Russian", "ru-RU"}, {AppResources.China, "Chinese", "zh-CN"}}
        For i As Integer = 0 To choices.GetUpperBound(0)
            Dim choice As New Button With {.Image = CType(choices(i, 0), Image), .Text = CStr(choices(i, 1)), .Tag = choices(i, 2),
                .Name = "cmd" & CStr(choices(i, 1)).Split(" "c)(0), .ImageAlign = ContentAlignment.MiddleLeft,
                .TextImageRelation = TextImageRelation.ImageBeforeText, .Location = New Point(12 + (i Mod 2) * 140, 36 + (i \ 2) * 50), .Size = New Size(136, 44)}
            AddHandler choice.Click, AddressOf Choose
            Controls.Add(choice)
        Next
    End Sub

    Private Sub Choose(ByVal sender As Object, ByVal e As EventArgs)
        Language = CStr(CType(sender, Button).Tag)
        DialogResult = DialogResult.OK
    End Sub
End Class
