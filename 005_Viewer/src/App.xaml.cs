using DevExpress.Xpf.Core;
using System;
using System.Linq;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Threading;

namespace Viewer
{
    /// <summary>
    /// Interaction logic for App.xaml
    /// </summary>
    public partial class App : Application
    {
        /// <summary>
        /// Handlers are hooked before the theme and window are created, so failures during start-up
        /// are reported too.
        /// </summary>
        protected void AppStart(object sender, StartupEventArgs e)
        {
            SetupUnhandledExceptionHandling();

            ApplicationThemeHelper.ApplicationThemeName = "Win11Light";

            // create and show the window
            View.MainView window = new(e.Args);
            // ShowDialog blocks here until the main window closes.
            window.ShowDialog();
        }

        void SetupUnhandledExceptionHandling()
        {
            // NOTE: "In order to handle exceptions thrown by any thread including UI thread,
            //        this event [UnhandledException] must be subscribed before any other code is executed"
            AppDomain.CurrentDomain.UnhandledException += (sender, args) =>
            {
                // The runtime terminates after this event, so no shutdown prompt is offered here.
                ShowUnhandledException((Exception)args.ExceptionObject, "AppDomain.CurrentDomain.UnhandledException", false);
            };

            // NOTE: "This handler only catches exceptions that occur when the Task is finalized and the exceptions are unhandled. ..."
            //       "... Unhandled exceptions thrown by a task should be observed. ..."
            TaskScheduler.UnobservedTaskException += (sender, args) =>
            {
                ShowUnhandledException(args.Exception, "TaskScheduler.UnobservedTaskException", false);
            };

            Dispatcher.UnhandledException += (sender, args) =>
            {
                // If the debugger is attached, let the debugger handle the exception.
                // This will normally result in the application crashing.
                // But that's OK because the developer will have access to the public member variables in the debugger
                // to diagnose, reproduce, and fix the error.
                if (!System.Diagnostics.Debugger.IsAttached)
                {
                    // Marking it handled keeps the app running; the user then chooses whether to
                    // shut down.
                    args.Handled = true;
                    ShowUnhandledException(args.Exception, "Dispatcher.UnhandledException", true);
                }
            };
        }

        static void ShowUnhandledException(Exception e, string unhandledExceptionType, bool promptUserForShutdown)
        {
            var title = $"Unexpected Error Occurred: {unhandledExceptionType}";

            // Only the first 20 lines of the exception text are shown, keeping the message box a
            // usable size.
            var linesInExceptionMessage = e.ToString().Split('\n').Take(20);

            var messageBoxText = $"The following exception occurred:\n\n{string.Join('\n', linesInExceptionMessage)}";

            // The default value is OK, which never returns Yes, so only the YesNo prompt can lead
            // to shutdown.
            var button = new MessageBoxButton();

            if (promptUserForShutdown)
            {
                messageBoxText += "\n\nNormally the app would crash now. Should we let it crash?";
                button = System.Windows.MessageBoxButton.YesNo;
            }

            if (MessageBox.Show(messageBoxText, title, button) == System.Windows.MessageBoxResult.Yes)
            {
                Current.Shutdown();
            }
        }
    }
}
