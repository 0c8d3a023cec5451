/*
 * Code-behind for a user control that has its results grid build its columns once the control has
 * loaded.
 */
using System.Windows;
using System.Windows.Controls;

namespace Viewer.View
{
    /// <summary>
    /// Interaction logic for RawResultsView.xaml
    /// </summary>
    public partial class RawResultsView : UserControl
    {
        public RawResultsView()
        {
            InitializeComponent();

            Loaded += RawResultsView_Loaded;
        }

        private void RawResultsView_Loaded(object sender, RoutedEventArgs e)
        {
            // This runs from Loaded rather than the constructor, so the control is already in the
            // visual tree.
            RawResultsGrid.PopulateColumns();
        }
    }
}
