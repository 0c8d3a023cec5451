/*
 * The main window. The parameterless constructor loads the markup and initializes SciChart. The
 * startup-argument constructor runs it first, then registers the message-box and document services
 * and creates MainViewModel from the arguments. On load, a license check hashes the machine name
 * together with a fixed key using SHA-256. It compares the lowercase hex result with the full text
 * of each license file under the user's application-data folder and exits the process if none
 * matches.
 */
using DevExpress.Mvvm;
using DevExpress.Xpf.Core;
using System;
using System.IO;
using System.Security.Cryptography;
using System.Text;
using System.Windows;
using Viewer.Generic.SciChartWrapper;
using Viewer.ViewModel.Main;

namespace Viewer.View
{
    public partial class MainView : ThemedWindow
    {
        /// <summary>
        /// Appended to the machine name before hashing, so the expected license differs from
        /// machine to machine.
        /// </summary>
        private static readonly string s_parametricSecurityKey = "YOUR_SECURITY_KEY";

        public MainView()
        {
            InitializeComponent();
            SciChartInitialize.Initialize();

            Loaded += MainView_Loaded;
        }

        /// <summary>
        /// Chained to this() so the markup, and the DocumentService declared in it, exist before
        /// they are registered.
        /// </summary>
        public MainView(string[] startupArgs) : this()
        {
            // The view models find the document and message-box services in the default service
            // container; they are registered before the view model loads a study from the arguments.
            // The document service stands in this window's markup, where its events are bound.
            ServiceContainer.Default.RegisterService(new DXMessageBoxService());
            DocumentService.OwnerWindow = this;
            ServiceContainer.Default.RegisterService(DocumentService);
            this.DataContext = new MainViewModel(startupArgs);
        }

        private static void MainView_Loaded(object sender, RoutedEventArgs e)
        {
            string keySource = Environment.MachineName + s_parametricSecurityKey;
            bool licenseFound = false;

            // Each byte becomes two lowercase hex digits, so the 32-byte hash gives a 64-character
            // string.
            byte[] hash = SHA256.HashData(Encoding.UTF8.GetBytes(keySource));
            StringBuilder hashBuilder = new();
            foreach (byte hashByte in hash)
            {
                hashBuilder.Append(hashByte.ToString("x2"));
            }
            string expectedLicense = hashBuilder.ToString();

            string licenseText = "not set";
            string licenseFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), "Mimerix");
            // The folder is searched recursively for *.paralicense files; if it is missing, the
            // list is empty and the check fails.
            string[] licenseFiles = Directory.Exists(licenseFolder)
                ? Directory.GetFiles(licenseFolder, "*.paralicense", SearchOption.AllDirectories)
                : Array.Empty<string>();

            foreach (string licenseFile in licenseFiles)
            {
                using (StreamReader reader = new(licenseFile))
                {
                    // The whole file is compared exactly, so extra whitespace or a trailing
                    // newline prevents a match.
                    licenseText = reader.ReadToEnd();
                }

                if (licenseText == expectedLicense)
                {
                    licenseFound = true;
                    break;
                }
            }

            if (!licenseFound)
            {
                MessageBox.Show("Usage of the Parametric Data Viewer requires an activated application. Please start Fathom, Arrow, Impulse, or xStream to validate your license, then start the viewer again.\n\nIf you continue to receive this message, please contact support.", "License Error", MessageBoxButton.OK, MessageBoxImage.Error);
                // The process ends with exit code 0, without waiting for the window to close.
                Environment.Exit(0);
            }
        }
    }
}
