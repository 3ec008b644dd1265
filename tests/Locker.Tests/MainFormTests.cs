/*
 * Tests drive the locker's main window through its protected event handlers and button clicks,
 * against a fresh temporary folder holding one text file and one subfolder. The constructor resets
 * the saved locked list and the idle flag, then shows the main form from the shared form holder.
 * Each test drops paths, clicks buttons, or raises mouse and timer events, then checks read-only
 * attributes, list box items and the saved settings. Dispose clears attributes before deleting the
 * folder.
 */
using System;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Xunit;

public class MainFormTests : WindowTest
{
    private readonly string folder = Path.Combine(Path.GetTempPath(), "locker-tests-" + Guid.NewGuid().ToString("N"));
    private readonly string file;
    private readonly string subfolder;
    private MainForm main;

    public MainFormTests()
    {
        file = Path.Combine(folder, "notes.txt");
        subfolder = Path.Combine(folder, "photos");
        Directory.CreateDirectory(subfolder);
        File.WriteAllText(file, "text");
        // Resetting the saved list and idle flag keeps each test from inheriting settings that an
        // earlier test saved.
        LockerModule.Preferences.locked.Clear();
        LockerModule.Preferences.LockOnIdle = false;
        LockerModule.Preferences.HideOnStart = true;
        main = ShowMainForm();
    }

    private static MainForm ShowMainForm()
    {
        MainForm form = AppForms.FormHolder.MainForm;
        form.Show();
        return form;
    }

    private static void Raise(object control, string method, EventArgs e)
    {
        // Invoking the protected On... handler by reflection fires the event as if the user acted,
        // with no message loop needed.
        control.GetType().GetMethod(method, BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, new object[] { e });
    }

    private void Drop(params string[] paths)
    {
        // The drop carries the paths in the FileDrop format, with Copy both allowed and chosen.
        Raise(main.LockedListBox, "OnDragDrop", new DragEventArgs(new DataObject(DataFormats.FileDrop, paths), 0, 0, 0, DragDropEffects.Copy, DragDropEffects.Copy));
    }

    private static bool IsReadOnly(string path)
    {
        return (File.GetAttributes(path) & FileAttributes.ReadOnly) != 0;
    }

    [Fact]
    public void DroppedFilesAndFoldersAreLockedAndStillListedAfterARestart()
    {
        Drop(file, subfolder);

        Assert.True(IsReadOnly(file));
        Assert.True(IsReadOnly(subfolder));
        Assert.Equal(new[] { file, subfolder }, main.LockedListBox.Items.Cast<string>());
        // Saving, reloading and reshowing the form checks that the list is rebuilt from the stored
        // settings.
        LockerModule.Preferences.Save();
        LockerModule.Preferences.Reload();
        main.Dispose();
        main = ShowMainForm();
        Assert.Equal(new[] { file, subfolder }, main.LockedListBox.Items.Cast<string>());
    }

    [Fact]
    public void UnlockFreesOnlyTheSelectedItemAndDoesNothingWithoutOne()
    {
        Drop(file, subfolder);
        // This first click comes with nothing selected, and the count of two shows that it
        // unlocked nothing.
        main.Button2.PerformClick();
        Assert.Equal(2, LockerModule.Preferences.locked.Count);

        main.LockedListBox.SelectedItem = file;
        main.Button2.PerformClick();

        Assert.False(IsReadOnly(file));
        Assert.True(IsReadOnly(subfolder));
        Assert.Equal(new[] { subfolder }, main.LockedListBox.Items.Cast<string>());
        Assert.Equal(new[] { subfolder }, LockerModule.Preferences.locked.Cast<string>());
    }

    [Fact]
    public void SettingsOpensTheSettingsWindowAgainAfterItWasClosed()
    {
        main.Button3.PerformClick();
        AppForms.FormHolder.MainForm2.Close();
        main.Button3.PerformClick();

        Assert.True(AppForms.FormHolder.MainForm2.Visible);
    }

    [Fact]
    public void IdleSpellClosesTheProgramOnlyWhileCloseWhenIdleIsOn()
    {
        // With LockOnIdle off, mouse movement must leave the timer stopped; once it is on,
        // movement starts the timer and a single tick disposes the form.
        Raise(main, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 5, 5, 0));
        Assert.False(main.IdleTimer.Enabled);

        LockerModule.Preferences.LockOnIdle = true;
        Raise(main, "OnMouseMove", new MouseEventArgs(MouseButtons.None, 0, 5, 5, 0));
        Assert.True(main.IdleTimer.Enabled);
        Raise(main.IdleTimer, "OnTick", EventArgs.Empty);

        Assert.True(main.IsDisposed);
    }

    public override void Dispose()
    {
        base.Dispose();
        foreach (string path in new[] { file, subfolder })
        {
            // Locking leaves the paths read-only, which would make the recursive delete fail, so
            // the attributes are reset first.
            File.SetAttributes(path, FileAttributes.Normal);
        }
        Directory.Delete(folder, true);
    }
}
