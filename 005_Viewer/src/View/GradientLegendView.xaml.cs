/*
 * Code-behind for the gradient legend; it only loads its markup.
 */
using System.Windows.Controls;

namespace Viewer.View
{
    public partial class GradientLegendView : UserControl
    {
        public GradientLegendView()
        {
            InitializeComponent();
        }
    }
}
