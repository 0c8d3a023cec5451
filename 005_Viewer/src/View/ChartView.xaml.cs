/*
 * A 2D chart control that, when loaded, takes a Chart2DViewModel from its DataContext, applies a
 * light or dark theme and subscribes to three view-model events. Gridline requests find an axis by
 * its key and assign a WPF Line style to its major or minor gridlines. Line-style requests set a
 * dash pattern, scaled by a base length, on the series bound to a given series view model. Image
 * requests render the whole control into a bitmap stored on the view model.
 */
using Viewer.ViewModel;
using System.Windows;
using System.Windows.Controls;
using SciChart.Charting.ChartModifiers;
using System.Windows.Media.Imaging;
using ParametricDataDotNetStandard;
using SciChart.Charting.Visuals.Axes;
using System.Linq;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals.SeriesSelection;
using System.Windows.Media;
using System.Windows.Media.Effects;
using SciChart.Charting;
using SciChart.Charting.Themes;
using DevExpress.Xpf.Grid;
using SciChart.Charting.Visuals.Annotations;
using System.Windows.Shapes;
using AxisModel = ParametricDataDotNetStandard.Model.AxisModel;
using LineStyles = ParametricDataDotNetStandard.Model.SeriesModel.LineStyles;

namespace Viewer.View
{
    public partial class ChartView : UserControl
    {
        private Chart2DViewModel _vm;
        /// <summary>
        /// Guards the one-time subscription in ChartView_Loaded, so later Loaded events only
        /// reapply the theme.
        /// </summary>
        private bool _eventsSet;

        public ChartView()
        {
            InitializeComponent();
            _eventsSet = false;
            Loaded += ChartView_Loaded;
        }

        private void ChartView_Loaded(object sender, RoutedEventArgs e)
        {
            // The DataContext must be a Chart2DViewModel by the time the control loads, or the
            // cast throws.
            _vm = (Chart2DViewModel)DataContext;
            SetTheme(_vm.UseDarkMode);

            // If we keep setting the Render() event here in the GetImageEvent, we'll keep doubling up the amount of render events.
            // So we keep track of it with a bool and only set it once.
            if (!_eventsSet)
            {
                _vm.BaseCoreGetImageEvent += Vm_GetImageEvent;
                _vm.ModifyAxisGridlineStyle += SetAxisKeyStyle;
                _vm.ModifySeriesLineStyle += SetSeriesLineStyle;
                _eventsSet = true;
            }
        }

        private void Vm_GetImageEvent()
        {
            if (_vm != null)
            {
                // The bitmap is at 96 DPI and sized to the control's laid-out size, with fractions
                // truncated. Rendering `this` captures the whole control, not just the surface.
                RenderTargetBitmap bitmap = new((int)ActualWidth, (int)ActualHeight, 96, 96, PixelFormats.Pbgra32);
                bitmap.Render(this);
                _vm.Image = bitmap;
            }
        }

        private void SetTheme(bool isDark)
        {
            if (isDark)
            {
                ThemeManager.SetTheme(Surface, "SciChartv4Dark");
            }
            else
            {
                ThemeManager.SetTheme(Surface, "BrightSpark");
            }

            _vm?.CoreRedrawAnnotations();
        }

        private void SetAxisKeyStyle(AxisModel.AxisTypes axisType, bool isMajor, int axisKey, double thickness, bool useDefaultColor, Color color)
        {
            var themeProvider = SciChart.Charting.ThemeManager.ThemeProvider;
            // Axes are found by id, using the key's decimal text, so key 2 looks for "2". Z
            // requests go to the Y axes because the 2D surface has no Z collection. An unknown id
            // returns null and the method stops.
            SciChart.Charting.Visuals.Axes.IAxis axis = axisType switch
            {
                AxisModel.AxisTypes.X => Surface.XAxes.GetAxisById(axisKey.ToString()),
                AxisModel.AxisTypes.Y or AxisModel.AxisTypes.Z => Surface.YAxes.GetAxisById(axisKey.ToString()),
                _ => throw new System.InvalidOperationException(),
            };

            if (axis is null)
            {
                return;
            }

            // Stroke comes from the current theme's major or minor gridline brush when
            // useDefaultColor is set, otherwise from the given color; thickness is applied in both
            // cases.
            Style gridLineStyle = new(typeof(System.Windows.Shapes.Line));
            if (useDefaultColor)
            {
                if (isMajor)
                {
                    gridLineStyle.Setters.Add(new Setter(System.Windows.Shapes.Line.StrokeProperty, themeProvider.MajorGridLinesBrush));
                }
                else
                {
                    gridLineStyle.Setters.Add(new Setter(System.Windows.Shapes.Line.StrokeProperty, themeProvider.MinorGridLinesBrush));
                }
            }
            else
            {
                gridLineStyle.Setters.Add(new Setter(System.Windows.Shapes.Line.StrokeProperty, new SolidColorBrush(color)));
            }

            gridLineStyle.Setters.Add(new Setter(System.Windows.Shapes.Line.StrokeThicknessProperty, thickness));

            if (isMajor)
            {
                axis.MajorGridLineStyle = gridLineStyle;
            }
            else
            {
                axis.MinorGridLineStyle = gridLineStyle;
            }
        }

        /// <summary>
        /// First throws if no series on the surface has this view model as its DataContext. Dash
        /// and gap lengths are multiples of baseLength. For example, baseLength 2 with DashDot
        /// gives {8, 6, 2, 6}: 8 on, 6 off, 2 on, 6 off.
        /// </summary>
        private void SetSeriesLineStyle(int baseLength, IRenderableSeriesViewModel seriesViewModel, LineStyles lineStyle)
        {
            var renderableSeries = Surface.RenderableSeries.First(x => x.DataContext == seriesViewModel);

            switch (lineStyle)
            {
                case LineStyles.Solid:
                    // A dash of 1 with a zero gap draws an unbroken line.
                    renderableSeries.StrokeDashArray = new double[2] { 1, 0 };
                    break;
                case LineStyles.Dash:
                    renderableSeries.StrokeDashArray = new double[2] { 4 * baseLength, 3 * baseLength };
                    break;
                case LineStyles.Dot:
                    renderableSeries.StrokeDashArray = new double[2] { baseLength, baseLength };
                    break;
                case LineStyles.DashDot:
                    renderableSeries.StrokeDashArray = new double[4] { 4 * baseLength, 3 * baseLength, baseLength, 3 * baseLength };
                    break;
                case LineStyles.LongDash:
                    renderableSeries.StrokeDashArray = new double[2] { 8 * baseLength, 3 * baseLength };
                    break;
                case LineStyles.LongDashDot:
                    renderableSeries.StrokeDashArray = new double[4] { 8 * baseLength, 3 * baseLength, baseLength, 3 * baseLength };
                    break;
                case LineStyles.LongDashDotDot:
                    renderableSeries.StrokeDashArray = new double[6] { 8 * baseLength, 3 * baseLength, baseLength, 3 * baseLength, baseLength, 3 * baseLength };
                    break;
                default:
                    // Any style not listed here throws instead of keeping the previous pattern.
                    throw new System.ArgumentOutOfRangeException(nameof(lineStyle));
            }
        }
    }
}
