using System.Windows.Controls;

namespace Viewer.View
{
    /// <summary>
    /// Interaction logic for RunInformationView.xaml
    /// </summary>
    public partial class RunInformationView : UserControl
    {
        public RunInformationView()
        {
            // Builds the run information panel declared in the XAML.
            InitializeComponent();
        }
    }
}
