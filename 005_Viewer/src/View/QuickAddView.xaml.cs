/*
 * A quick-add control that, when loaded, copies its series type into its QuickAddViewModel and
 * then calls the view model's OnLoad.
 */
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media.Media3D;
using DevExpress.Xpf.Core;
using Viewer.ViewModel;

namespace Viewer.View
{
    public partial class QuickAddView : UserControl
    {
        /// <summary>
        /// Read only in the Loaded handler; changing it after load does not reach the view model.
        /// </summary>
        public ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes QuickViewSeriesType { get; set; }
        public QuickAddView()
        {
            InitializeComponent();
            Loaded += QuickAddView_Loaded;
        }

        private void QuickAddView_Loaded(object sender, RoutedEventArgs e)
        {
            QuickAddViewModel vm = (QuickAddViewModel)DataContext;
            // A missing DataContext casts to null and is skipped.
            if (vm != null)
            {
                vm.QuickViewSeriesType = QuickViewSeriesType;
                vm.OnLoad();
            }
        }
    }
}
