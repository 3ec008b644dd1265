/*
 * Checks that the settings window's check boxes show the preference values and write changes back
 * to them. It also checks that preferences saved at application shutdown read back, with default
 * values for those never set.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using Microsoft.VisualBasic.ApplicationServices;
using Xunit;

public class SettingsWindowTests : WindowTest
{
    [Fact]
    public void CheckBoxesShowAndStoreTheirSettings()
    {
        LockerModule.Preferences.HideOnStart = true;
        LockerModule.Preferences.LockOnIdle = false;
        The_Padlock.MainForm2 settings = AppForms.FormHolder.MainForm2;
        settings.Show();
        Assert.True(settings.HideCheckBox.Checked);
        Assert.False(settings.IdleCheckBox.Checked);

        settings.HideCheckBox.Checked = false;
        settings.IdleCheckBox.Checked = true;

        // Toggling a box changes the preference at once, with no separate save step.
        Assert.False(LockerModule.Preferences.HideOnStart);
        Assert.True(LockerModule.Preferences.LockOnIdle);
    }

    [Fact]
    public void SettingsAreSavedOnExitAndReadBackDefaultsIncluded()
    {
        // A first run: this test run's saved settings are gone.
        string saved = Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData);
        // Only user.config files under a path containing Locker.Tests are deleted, so Reload
        // starts from default values.
        foreach (string file in Directory.GetFiles(saved, "user.config", SearchOption.AllDirectories).Where(path => path.Contains("Locker.Tests")))
        {
            File.Delete(file);
        }
        LockerModule.Preferences.Reload();
        LockerModule.Preferences.HideOnStart = false;

        // OnShutdown is protected, so reflection calls it on the running application; the second
        // Reload then reads back what that shutdown saved.
        typeof(WindowsFormsApplicationBase).GetMethod("OnShutdown", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(AppHost.Application, null);
        LockerModule.Preferences.Reload();

        Assert.False(LockerModule.Preferences.HideOnStart);
        Assert.Equal("en", LockerModule.Preferences.Language);
        Assert.True(LockerModule.Preferences.first);
    }
}
