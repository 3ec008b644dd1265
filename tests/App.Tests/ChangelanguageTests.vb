''' <summary>
''' Checks that changelang, applied once and then handed to Updater.UpdateTexts as the start does,
''' captions every window in the saved language, and that a window made anew picks up a language
''' saved later.
''' </summary>
Public Class ChangelanguageTests
    <Fact>
    Public Sub ChangelangPutsTheSavedLanguageOnEveryWindowAndOnOnesMadeAnew()
        ' As the start does: changelang is applied once, then handed to the C# windows.
        LockerModule.Preferences.Language = "pt"
        ' Language is set first because changelang reads it from the store that
        ' LockerModule.Preferences holds.
        The_Padlock.changelang()
        Updater.UpdateTexts = AddressOf The_Padlock.changelang

        Assert.Equal("Arraste ficheiro/pasta para a area acima", AppForms.FormHolder.MainForm.Label1.Text)
        Assert.Equal("Palavra-passe", AppForms.FormHolder.LockForm.PromptLabel.Text)
        Assert.Equal("Entrar", AppForms.FormHolder.LockForm.UnlockButton.Text)
        Assert.Equal("Confirmar Palavra-passe", AppForms.FormHolder.StartForm.Label3.Text)
        Assert.Equal("Opções", AppForms.FormHolder.MainForm2.Text)
        Assert.Equal("Ocultar ficheiros/pastas", AppForms.FormHolder.MainForm2.HideCheckBox.Text)
        Assert.Equal("Idioma", AppForms.FormHolder.MainForm2.LanguageLabel.Text)
        Assert.Equal("Mudar", AppForms.FormHolder.PasswordChangeForm.Button3.Text)

        ' The next access is expected to build a fresh MainForm2 whose creation runs UpdateTexts
        ' with "ger", and LockForm, not disposed, is expected to follow too.
        AppForms.FormHolder.MainForm2.Dispose()
        LockerModule.Preferences.Language = "ger"
        Assert.Equal("Optionen", AppForms.FormHolder.MainForm2.Text)
        Assert.Equal("Stornieren", AppForms.FormHolder.LockForm.ExitButton.Text)
    End Sub
End Class
