using System.Windows;
using System.Windows.Controls;

namespace Viewer.ViewModel
{
    /// <summary>
    /// Provides a lookup that connects a view model in the DockingViewModel to the
    /// data template that will display the viewmodel. The selector causes the ItemsControl with property
    /// DockingViewModel.ChildViews to use a specfic template for each item based on the type of the underlying
    /// item. 
    /// </summary>
    public class ChildViewTemplateSelector : DataTemplateSelector
    {
        public DataTemplate ChartViewTemplate
        { get; set; }
        public DataTemplate Chart3DViewTemplate
        { get; set; }
        public DataTemplate RawResultsViewTemplate
        { get; set; }
        public DataTemplate RunInformationViewTemplate
        { get; set; }

        /// <summary>
        /// Any item that is not one of the four view model types throws NotImplementedException, so
        /// each new child view model type needs a case here and a matching template property set in
        /// XAML.
        /// </summary>
        public override DataTemplate SelectTemplate(object item, DependencyObject container)
        {
            return item switch
            {
                Chart2DViewModel => ChartViewTemplate,
                Chart3DViewModel => Chart3DViewTemplate,
                RawResultsViewModel => RawResultsViewTemplate,
                RunInformationViewModel => RunInformationViewTemplate,
                _ => throw new System.NotImplementedException(),
            };
        }
    }
}
