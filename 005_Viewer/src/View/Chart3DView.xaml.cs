/*
 * A 3D chart control that, when loaded, takes a Chart3DViewModel from its DataContext, applies a
 * light or dark theme and subscribes to the view model's events. Section planes are mirrored: each
 * SciChartSectionPlaneViewModel gets a SciChartSectionPlane in the viewport's root entity, and
 * property changes on the plane view models are routed to the matching plane. Gridline requests
 * build a WPF Line style and assign it to an axis. Image requests export the surface into the view
 * model's Image.
 */
using Viewer.Generic.SciChartWrapper;
using Viewer.ViewModel;
using System.Collections.Generic;
using System.Windows;
using System.Windows.Controls;
using SciChart.Charting3D;
using System.Windows.Media;
using SciChart.Data.Model;
using SciChart.Core.Extensions;
using System.ComponentModel;
using SciChart.Charting;
using AxisModel = ParametricDataDotNetStandard.Model.AxisModel;

namespace Viewer.View
{
    /// <summary>
    /// Interaction logic for Chart3DView.xaml
    /// </summary>
    public partial class Chart3DView : UserControl
    {
        /// <summary>
        /// Maps each plane view model to the scene object built for it, so change notifications can
        /// find the object to update; CreateSectionPlanes rebuilds it whole.
        /// </summary>
        private readonly Dictionary<SciChartSectionPlaneViewModel, SciChartSectionPlane> _sectionPlanes;

        private Chart3DViewModel _vm;
        /// <summary>
        /// Guards the one-time subscription in Chart3DView_Loaded, so later Loaded events only
        /// reapply the theme.
        /// </summary>
        private bool _eventsSet;

        public Chart3DView()
        {
            InitializeComponent();

            _sectionPlanes = new Dictionary<SciChartSectionPlaneViewModel, SciChartSectionPlane>();

            Loaded += Chart3DView_Loaded;
        }

        /// <summary>
        /// Returns early before the view model is known. It clears the map and removes every
        /// SciChartSectionPlane from the scene first, so a second call through
        /// CreateSectionPlaneObjects replaces the planes rather than stacking duplicates.
        /// </summary>
        private void CreateSectionPlanes()
        {
            if (_vm is null)
            {
                return;
            }

            _sectionPlanes.Clear();
            Surface.Viewport3D.RootEntity.Children.RemoveWhere(x => x is SciChartSectionPlane);

            foreach (var planeViewModel in _vm.SectionPlaneViewModels)
            {
                // Normal, position, visibility and color are only read here; later edits reach the
                // plane through _vm_PlaneChangedEvent.
                SciChartSectionPlane plane = new(Surface, planeViewModel.PlaneNormal, planeViewModel.Position, planeViewModel.Visible, planeViewModel.Color);
                // Dictionary.Add throws if the same view model instance appears twice in the list.
                _sectionPlanes.Add(planeViewModel, plane);

                Surface.Viewport3D.RootEntity.Children.Add(plane);
            }
        }

        private void Chart3DView_Loaded(object sender, RoutedEventArgs e)
        {
            // The DataContext must be a Chart3DViewModel by the time the control loads, or the
            // cast throws.
            _vm = (Chart3DViewModel)DataContext;
            SetTheme(_vm.UseDarkMode);

            // If we keep setting the Render() event here in the GetImageEvent, we'll keep doubling up the amount of render events.
            // So we keep track of it with a bool and only set it once.
            if (!_eventsSet)
            {
                _vm.BaseCoreGetImageEvent += Vm_GetImageEvent;
                _vm.PlaneChangedEvent += _vm_PlaneChangedEvent;
                _vm.ModifyAxisGridlineStyle += _vm_ModifyAxisGridlineStyle;
                _vm.CreateSectionPlaneObjects += CreateSectionPlanes;

                // Builds the first set of planes; later rebuilds arrive through
                // CreateSectionPlaneObjects.
                CreateSectionPlanes();

                _eventsSet = true;
            }
        }

        /// <summary>
        /// The 3D surface has one axis per direction, so the axis is picked by type alone and
        /// axisKey plays no part. An axis type outside X, Y and Z throws; an unset axis is skipped.
        /// </summary>
        private void _vm_ModifyAxisGridlineStyle(AxisModel.AxisTypes axisType, bool isMajor, int axisKey, double thickness, bool useDefaultColor, Color color)
        {
            var themeProvider = SciChart.Charting.ThemeManager.ThemeProvider;
            SciChart.Charting3D.Axis.IAxis3D axis = axisType switch
            {
                AxisModel.AxisTypes.X => Surface.XAxis,
                AxisModel.AxisTypes.Y => Surface.YAxis,
                AxisModel.AxisTypes.Z => Surface.ZAxis,
                _ => throw new System.InvalidOperationException(),
            };

            if (axis is null)
            {
                return;
            }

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

            // Only the chosen gridline kind is replaced; the other keeps its current style.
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
        /// Visibility is shown through color: a visible plane gets its view model color and a
        /// hidden one gets null. A color change is applied only while the plane is visible, so a
        /// hidden plane stays hidden. Position changes move the plane directly.
        /// </summary>
        private void _vm_PlaneChangedEvent(object sender, PropertyChangedEventArgs e)
        {
            if (sender is null || _vm is null)
            {
                return;
            }

            SciChartSectionPlaneViewModel svm = (SciChartSectionPlaneViewModel)sender;
            // The sender must be in SectionPlaneViewModels and in _sectionPlanes for the lookups
            // below to succeed.
            int vm_index = _vm.SectionPlaneViewModels.IndexOf(svm);
            SciChartSectionPlaneViewModel vm = _vm.SectionPlaneViewModels[vm_index];

            if (e.PropertyName == "Visible")
            {
                if (vm.Visible)
                {
                    _sectionPlanes[vm].UpdateColor(vm.Color);
                }
                else
                {
                    _sectionPlanes[vm].UpdateColor(null);
                }
            }
            else if (e.PropertyName == "Position")
            {
                _sectionPlanes[vm].UpdatePosition(vm.Position);
            }
            else if (e.PropertyName == "Color")
            {
                if (vm.Visible)
                {
                    _sectionPlanes[vm].UpdateColor(vm.Color);
                }
            }
        }

        /// <summary>
        /// Only the surface is exported, not the rest of the control.
        /// </summary>
        private void Vm_GetImageEvent()
        {
            Chart3DViewModel vm = (Chart3DViewModel)DataContext;
            vm.Image = Surface.ExportToBitmapSource();
        }

        /// <summary>
        /// After the surface theme changes, the view model is asked to redraw its annotations.
        /// </summary>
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

            // The null check lets this run before a view model has been stored.
            _vm?.CoreRedrawAnnotations();
        }
    }
}
