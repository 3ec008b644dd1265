/*
 * Drives the sign-in, first-run and password-change windows by filling their text boxes and
 * clicking their buttons. It then checks which windows end up open or disposed and what
 * LockerModule.Preferences.Password holds. Stored values are set up with LockerModule.HashPassword
 * and compared with BareDigest, a plain SHA-512 of the password, to check that passwords are not
 * stored as that plain digest. Refused entries are expected to show exactly one message box and
 * leave everything unchanged.
 */
using System;
using System.Security.Cryptography;
using System.Text;
using Xunit;

public class PasswordTests : WindowTest
{
    private static bool SignsIn(string password)
    {
        LockForm lockForm = AppForms.FormHolder.LockForm;
        lockForm.Show();
        lockForm.PasswordBox.Text = password;
        lockForm.UnlockButton.PerformClick();
        // Success needs both the lock window disposed and the main window showing; either one
        // alone counts as a failed sign-in.
        bool signedIn = lockForm.IsDisposed && AppForms.FormHolder.MainForm.Visible;
        // Both windows are disposed so that a later call in the same test starts with none of them
        // left open.
        AppForms.FormHolder.MainForm.Dispose();
        lockForm.Dispose();
        return signedIn;
    }

    private static string BareDigest(string password)
    {
        using (SHA512 sha = SHA512.Create())
        {
            // The password's UTF-8 bytes are hashed with SHA-512, no salt, and Base64-encoded,
            // giving the plain-digest form to compare against.
            return Convert.ToBase64String(sha.ComputeHash(Encoding.UTF8.GetBytes(password)));
        }
    }

    [Fact]
    public void LaterStartsAskForThePasswordInTheSignInWindow()
    {
        // With first false, showing the start window is expected to dispose it and show the lock
        // window instead.
        LockerModule.Preferences.first = false;
        StartForm start = AppForms.FormHolder.StartForm;
        start.Show();

        Assert.True(AppForms.FormHolder.LockForm.Visible);
        Assert.True(start.IsDisposed);
    }

    [Fact]
    public void SignInWithTheRightPasswordOpensTheMainWindow()
    {
        LockerModule.Preferences.Language = "en";
        LockerModule.Preferences.Password = LockerModule.HashPassword("open sesame");

        Assert.True(SignsIn("open sesame"));
        // A trailing space makes a different password, so the entry is compared as typed, without
        // trimming.
        Assert.False(SignsIn("open sesame "));

        // A stored plain digest must still sign in, and that sign-in is expected to replace it
        // with a different stored value that keeps working.
        LockerModule.Preferences.Password = BareDigest("open sesame");
        Assert.True(SignsIn("open sesame"));
        Assert.NotEqual(BareDigest("open sesame"), LockerModule.Preferences.Password);
        Assert.True(SignsIn("open sesame"));
    }

    [Fact]
    public void CreatePasswordStoresItForSignInAndOpensTheMainWindow()
    {
        LockerModule.Preferences.first = true;
        StartForm start = AppForms.FormHolder.StartForm;
        start.Show();
        start.PasswordBox.Text = "first one";
        start.ConfirmBox.Text = "first one";
        start.Button1.PerformClick();

        Assert.True(start.IsDisposed);
        Assert.True(AppForms.FormHolder.MainForm.Visible);
        Assert.False(LockerModule.Preferences.first);
        // The new password is stored as something other than its plain digest, yet it still signs
        // in.
        Assert.NotEqual(BareDigest("first one"), LockerModule.Preferences.Password);
        AppForms.FormHolder.MainForm.Dispose();
        Assert.True(SignsIn("first one"));
    }

    [Theory]
    [InlineData("one", "two")]
    [InlineData("", "")]
    public void CreatePasswordWithEntriesThatDifferOrAreEmptyStoresNothing(string password, string confirmation)
    {
        LockerModule.Preferences.first = true;
        LockerModule.Preferences.Password = "kept";
        StartForm start = AppForms.FormHolder.StartForm;
        start.Show();
        start.PasswordBox.Text = password;
        start.ConfirmBox.Text = confirmation;

        // Exactly one message box is shown; the stored value and first stay as they were and the
        // start window stays open.
        Assert.Equal(1, AnswerMessageBoxes(start.Button1.PerformClick));
        Assert.Equal("kept", LockerModule.Preferences.Password);
        Assert.True(LockerModule.Preferences.first);
        Assert.False(start.IsDisposed);
    }

    [Fact]
    public void ChangePasswordFromTheSettingsWindowLetsOnlyTheNewOneSignIn()
    {
        LockerModule.Preferences.Password = LockerModule.HashPassword("old");
        The_Padlock.MainForm2 settings = AppForms.FormHolder.MainForm2;
        settings.Show();
        settings.ChangePasswordButton.PerformClick();
        PasswordChangeForm change = AppForms.FormHolder.PasswordChangeForm;
        Assert.True(change.Visible);
        change.CurrentBox.Text = "old";
        change.NewBox.Text = "new";
        change.ConfirmBox.Text = "new";
        change.Button3.PerformClick();

        Assert.True(change.IsDisposed);
        Assert.True(SignsIn("new"));
        Assert.False(SignsIn("old"));
    }

    [Theory]
    [InlineData("wrong", "new", "new")]
    [InlineData("old", "new", "other")]
    [InlineData("old", "", "")]
    public void ChangePasswordWithAWrongEntryChangesNothing(string current, string password, string confirmation)
    {
        string old = LockerModule.HashPassword("old");
        LockerModule.Preferences.Password = old;
        PasswordChangeForm change = AppForms.FormHolder.PasswordChangeForm;
        change.Show();
        change.CurrentBox.Text = current;
        change.NewBox.Text = password;
        change.ConfirmBox.Text = confirmation;

        // Each case shows one message box and leaves the stored value and the window as they were:
        // a wrong current password, a mismatched confirmation, or an empty new password.
        Assert.Equal(1, AnswerMessageBoxes(change.Button3.PerformClick));
        Assert.Equal(old, LockerModule.Preferences.Password);
        Assert.False(change.IsDisposed);
    }
}
