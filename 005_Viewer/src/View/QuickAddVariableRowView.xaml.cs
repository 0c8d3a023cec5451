/*
 * Code-behind for one quick-add variable row; it only loads its markup.
 */
using System.Windows;
using System.Windows.Controls;

namespace Viewer.View
{
    public partial class QuickAddVariableRowView : UserControl
    {
        public QuickAddVariableRowView()
        {
            InitializeComponent();
        }
    }
}
