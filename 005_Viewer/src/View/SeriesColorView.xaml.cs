using System.Windows.Controls;

namespace Viewer.View
{
    /// <summary>
    /// Interaction logic for SeriesColorView.xaml
    /// </summary>
    public partial class SeriesColorView : UserControl
    {
        public SeriesColorView()
        {
            // Builds the series colour panel declared in the XAML.
            InitializeComponent();
        }
    }
}
