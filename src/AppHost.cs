using Microsoft.VisualBasic.ApplicationServices;

/// <summary>
/// The program's application model: StartForm is the start window, the program ends once every
/// window has closed, and the settings are saved on the way out.
/// </summary>
internal static class AppHost
{
    private static readonly Host application = new Host();

    internal static WindowsFormsApplicationBase Application
    {
        get
        {
            return application;
        }
    }

    private sealed class Host : WindowsFormsApplicationBase
    {
        public Host()
        {
            EnableVisualStyles = true;
            SaveMySettingsOnExit = true;
            ShutdownStyle = ShutdownMode.AfterAllFormsClose;
        }

        protected override void OnCreateMainForm()
        {
            MainForm = AppForms.FormHolder.StartForm;
        }
    }
}
