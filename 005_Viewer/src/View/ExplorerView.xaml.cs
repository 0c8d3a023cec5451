/*
 * Code-behind for the explorer control; it only loads its markup.
 */
using System.Windows;
using System.Windows.Controls;
using DevExpress.Xpf.Grid;
using Viewer.ViewModel;

namespace Viewer.View
{
    public partial class ExplorerView : UserControl
    {
        public ExplorerView()
        {
            InitializeComponent();
        }
    }
}
