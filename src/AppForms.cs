/*
 * Keeps one instance of each of the five windows in static fields and hands it out through
 * read-only properties. A fresh instance is created on first use, or after the previous one was
 * closed and disposed.
 */
using System.Windows.Forms;
using The_Padlock;

/// <summary>Holds one instance of each window, made anew (with the saved language's captions) when absent or disposed.</summary>
internal static class AppForms
{
    internal static class FormHolder
    {
        private static MainForm mainForm;
        private static StartForm startForm;
        private static PasswordChangeForm passwordChangeForm;
        private static LockForm lockForm;
        private static MainForm2 mainForm2;

        internal static MainForm MainForm
        {
            get { return Get(ref mainForm); }
        }

        internal static StartForm StartForm
        {
            get { return Get(ref startForm); }
        }

        internal static PasswordChangeForm PasswordChangeForm
        {
            get { return Get(ref passwordChangeForm); }
        }

        internal static LockForm LockForm
        {
            get { return Get(ref lockForm); }
        }

        internal static MainForm2 MainForm2
        {
            get { return Get(ref mainForm2); }
        }

        private static T Get<T>(ref T form) where T : Form, new()
        {
            // A closed modeless form is disposed and cannot be shown again, so a disposed instance
            // is replaced rather than returned. The new instance is stored in the field before the
            // caption refresh runs.
            if (form == null || form.IsDisposed)
            {
                form = new T();
                Updater.UpdateTexts();
            }
            return form;
        }
    }
}
