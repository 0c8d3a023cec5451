namespace HASPKeyFind.My
{
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "11.0.0.0")]
    [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
    internal sealed class MySettings :
        global::System.Configuration.ApplicationSettingsBase
    {
        private static bool addedHandler;

        private static MySettings defaultInstance = ((MySettings)(global::System.Configuration.SettingsBase.Synchronized(new MySettings())));

        private static object addedHandlerLockObject = new object();

        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        public MySettings() : 
                base()
        {
        }

        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
        private static void AutoSaveSettings(object sender, global::System.EventArgs e)
        {
            if (My.MyProject.Application.SaveMySettingsOnExit)
            {
                My.MySettingsProperty.Settings.Save();
            }
        }

        public static MySettings Default
        {
            get
            {
                if ((MySettings.addedHandler == false))
                {
                    object obj;
                    obj = MySettings.addedHandlerLockObject;
                    global::Microsoft.VisualBasic.CompilerServices.ObjectFlowControl.CheckForSyncLockOnValueType(obj);
                    bool flag;

                    flag = false;
                    try
                    {
                        global::System.Threading.Monitor.Enter(obj, ref flag);
                        if ((MySettings.addedHandler == false))
                        {

                            // Attempt to establish a handler for the shutdown of the application so that we can save settings.
                            global::Microsoft.VisualBasic.ApplicationServices.WindowsFormsApplicationBase app = My.MyProject.Application;
                            app.Shutdown += new global::Microsoft.VisualBasic.ApplicationServices.ShutdownEventHandler(AutoSaveSettings);
                            MySettings.addedHandler = true;
                        }
                    }
                    finally
                    {
                        if (flag)
                        {
                            global::System.Threading.Monitor.Exit(obj);
                        }
                    }
                }
                return MySettings.defaultInstance;
            }
        }
    }
}
