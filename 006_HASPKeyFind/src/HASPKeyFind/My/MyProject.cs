using Microsoft.VisualBasic.ApplicationServices;
using System;

namespace HASPKeyFind.My
{
    /// <summary>The application framework that MySettings hooks: it starts the main window.</summary>
    internal sealed class MyApplication : WindowsFormsApplicationBase
    {
        protected override void OnCreateMainForm()
        {
            MainForm = new HASPKeyFindForm();
        }
    }

    internal static class MyProject
    {
        internal static MyApplication Application { get; } = new MyApplication();

        [STAThread]
        private static void Main(string[] args)
        {
            Application.Run(args);
        }
    }

    internal static class MySettingsProperty
    {
        internal static MySettings Settings => MySettings.Default;
    }
}
