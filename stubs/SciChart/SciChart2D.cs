// Stand-in for the SciChart WPF 2D charting library (a renderer): the types and members that the
// Viewer's code and XAML use, so that it builds. Nothing is drawn; view models keep their values,
// and the surface's binding extensions make one series, axis or annotation per bound view model.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Collections.Specialized;
using System.ComponentModel;
using System.Globalization;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using SciChart.Charting.ChartModifiers;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Model.DataSeries;
using SciChart.Charting.Visuals.Annotations;
using SciChart.Charting.Visuals.Axes;
using SciChart.Charting.Visuals.RenderableSeries;
using SciChart.Data.Model;

[assembly: XmlnsDefinition("http://schemas.abtsoftware.co.uk/scichart", "SciChart.Charting.Visuals")]
[assembly: XmlnsDefinition("http://schemas.abtsoftware.co.uk/scichart", "SciChart.Charting.ChartModifiers")]
[assembly: XmlnsDefinition("http://schemas.abtsoftware.co.uk/scichart3D", "SciChart.Charting3D")]

namespace SciChart.Data.Model
{
    public interface IRange
    {
        IComparable Min { get; set; }
        IComparable Max { get; set; }
    }

    public class DoubleRange : IRange
    {
        public DoubleRange() { }
        public DoubleRange(double min, double max) { Min = min; Max = max; }
        public IComparable Min { get; set; }
        public IComparable Max { get; set; }
    }
}

namespace SciChart.Core.Extensions
{
    public static class CollectionExtensions
    {
        public static void RemoveWhere<T>(this ICollection<T> collection, Func<T, bool> predicate)
        {
            foreach (T item in new List<T>(collection))
            {
                if (predicate(item))
                {
                    collection.Remove(item);
                }
            }
        }
    }
}

namespace SciChart.Charting
{
    public interface IThemeProvider
    {
        Brush MajorGridLinesBrush { get; }
        Brush MinorGridLinesBrush { get; }
    }

    public class ThemeManager
    {
        private class Provider : IThemeProvider
        {
            public Brush MajorGridLinesBrush { get; } = Brushes.Gray;
            public Brush MinorGridLinesBrush { get; } = Brushes.LightGray;
        }

        public static IThemeProvider ThemeProvider { get; } = new Provider();

        public static readonly DependencyProperty ThemeProperty =
            DependencyProperty.RegisterAttached("Theme", typeof(string), typeof(ThemeManager));

        public static void SetTheme(DependencyObject element, string theme) => element.SetValue(ThemeProperty, theme);
    }

    public static class VisualXcceleratorEngine
    {
        public static bool WriteWarningsToOutput { get; set; }
    }
}

namespace SciChart.Charting.Visuals
{
    public class SciChartSurface : Control
    {
        public static readonly DependencyProperty RenderableSeriesProperty =
            DependencyProperty.Register(nameof(RenderableSeries), typeof(ObservableCollection<IRenderableSeries>), typeof(SciChartSurface));
        public static readonly DependencyProperty XAxesProperty =
            DependencyProperty.Register(nameof(XAxes), typeof(AxisCollection), typeof(SciChartSurface));
        public static readonly DependencyProperty YAxesProperty =
            DependencyProperty.Register(nameof(YAxes), typeof(AxisCollection), typeof(SciChartSurface));
        public static readonly DependencyProperty AnnotationsProperty =
            DependencyProperty.Register(nameof(Annotations), typeof(ObservableCollection<AnnotationBase>), typeof(SciChartSurface));

        private FrameworkElement _chartModifier;

        /// <summary>The modifier shares the surface's DataContext, as it would inside the surface.</summary>
        public FrameworkElement ChartModifier
        {
            get => _chartModifier;
            set
            {
                _chartModifier = value;
                ModifierGroup.ShareDataContext(this, value);
            }
        }

        public ObservableCollection<IRenderableSeries> RenderableSeries
        {
            get => (ObservableCollection<IRenderableSeries>)GetValue(RenderableSeriesProperty);
            set => SetValue(RenderableSeriesProperty, value);
        }

        public AxisCollection XAxes { get => (AxisCollection)GetValue(XAxesProperty); set => SetValue(XAxesProperty, value); }
        public AxisCollection YAxes { get => (AxisCollection)GetValue(YAxesProperty); set => SetValue(YAxesProperty, value); }

        public ObservableCollection<AnnotationBase> Annotations
        {
            get => (ObservableCollection<AnnotationBase>)GetValue(AnnotationsProperty);
            set => SetValue(AnnotationsProperty, value);
        }
    }

    /// <summary>
    /// Binds a surface's collection to the view models' collection at Path: each view model becomes
    /// one TElement whose DataContext is that view model, and the elements follow the collection's
    /// additions, removals and resets, and its replacement by another collection. The same
    /// collection announced again keeps its elements.
    /// </summary>
    public abstract class CollectionBinding<TCollection, TElement> : MarkupExtension
        where TCollection : IList, new()
        where TElement : FrameworkElement, new()
    {
        protected CollectionBinding(string path) => Path = path;

        public string Path { get; set; }

        public override object ProvideValue(IServiceProvider serviceProvider)
            => new Binding(Path) { Converter = new ElementsConverter() }.ProvideValue(serviceProvider);

        private sealed class ElementsConverter : IValueConverter
        {
            private IEnumerable _viewModels;
            private TCollection _elements;

            public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            {
                if (_elements != null && ReferenceEquals(value, _viewModels))
                {
                    return _elements;
                }
                if (_viewModels is INotifyCollectionChanged previous)
                {
                    previous.CollectionChanged -= ViewModelsChanged;
                }
                _viewModels = value as IEnumerable;
                _elements = new TCollection();
                AddAll();
                if (_viewModels is INotifyCollectionChanged changing)
                {
                    changing.CollectionChanged += ViewModelsChanged;
                }
                return _elements;
            }

            public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) => throw new NotSupportedException();

            private void AddAll()
            {
                foreach (object viewModel in _viewModels ?? Array.Empty<object>())
                {
                    _elements.Add(new TElement { DataContext = viewModel });
                }
            }

            private void ViewModelsChanged(object sender, NotifyCollectionChangedEventArgs e)
            {
                if (e.Action == NotifyCollectionChangedAction.Reset)
                {
                    _elements.Clear();
                    AddAll();
                    return;
                }
                for (int i = 0; i < (e.OldItems?.Count ?? 0); i++)
                {
                    _elements.RemoveAt(e.OldStartingIndex);
                }
                for (int i = 0; i < (e.NewItems?.Count ?? 0); i++)
                {
                    _elements.Insert(e.NewStartingIndex + i, new TElement { DataContext = e.NewItems[i] });
                }
            }
        }
    }

    /// <summary>RenderableSeries="{s:SeriesBinding ...}": one series per series view model.</summary>
    public class SeriesBinding : CollectionBinding<ObservableCollection<IRenderableSeries>, BaseRenderableSeries>
    {
        public SeriesBinding(string path) : base(path) { }
    }

    /// <summary>XAxes or YAxes="{s:AxesBinding ...}": one axis per axis view model, with its Id.</summary>
    public class AxesBinding : CollectionBinding<AxisCollection, NumericAxis>
    {
        public AxesBinding(string path) : base(path) { }
    }

    /// <summary>Annotations="{s:AnnotationsBinding ...}": one annotation per annotation view model.</summary>
    public class AnnotationsBinding : CollectionBinding<ObservableCollection<AnnotationBase>, AnnotationBase>
    {
        public AnnotationsBinding(string path) : base(path) { }
    }
}

namespace SciChart.Charting.ChartModifiers
{
    public enum LegendPlacement { Top, Bottom, Left, Right, TopLeft, TopRight, BottomLeft, BottomRight, Inside }

    /// <summary>The group's modifiers share its DataContext, as they would inside the surface.</summary>
    [ContentProperty(nameof(ChildModifiers))]
    public class ModifierGroup : FrameworkElement
    {
        public ModifierGroup()
        {
            ChildModifiers.CollectionChanged += (sender, e) =>
            {
                foreach (FrameworkElement modifier in e.NewItems ?? Array.Empty<FrameworkElement>())
                {
                    ShareDataContext(this, modifier);
                }
            };
        }

        public ObservableCollection<FrameworkElement> ChildModifiers { get; } = new ObservableCollection<FrameworkElement>();

        internal static void ShareDataContext(FrameworkElement owner, FrameworkElement modifier)
            => modifier?.SetBinding(DataContextProperty, new Binding(nameof(DataContext)) { Source = owner });
    }

    public class LegendModifier : FrameworkElement
    {
        public static readonly DependencyProperty ShowLegendProperty =
            DependencyProperty.Register(nameof(ShowLegend), typeof(bool), typeof(LegendModifier));
        public static readonly DependencyProperty OrientationProperty =
            DependencyProperty.Register(nameof(Orientation), typeof(Orientation), typeof(LegendModifier));
        public static readonly DependencyProperty LegendPlacementProperty =
            DependencyProperty.Register(nameof(LegendPlacement), typeof(LegendPlacement), typeof(LegendModifier));
        public static readonly DependencyProperty ShowVisibilityCheckboxesProperty =
            DependencyProperty.Register(nameof(ShowVisibilityCheckboxes), typeof(bool), typeof(LegendModifier));

        public bool ShowLegend { get => (bool)GetValue(ShowLegendProperty); set => SetValue(ShowLegendProperty, value); }
        public Orientation Orientation { get => (Orientation)GetValue(OrientationProperty); set => SetValue(OrientationProperty, value); }
        public LegendPlacement LegendPlacement { get => (LegendPlacement)GetValue(LegendPlacementProperty); set => SetValue(LegendPlacementProperty, value); }
        public bool ShowVisibilityCheckboxes { get => (bool)GetValue(ShowVisibilityCheckboxesProperty); set => SetValue(ShowVisibilityCheckboxesProperty, value); }
    }

    /// <summary>The crosshair, on while IsEnabled.</summary>
    public class CursorModifier : FrameworkElement { }

    /// <summary>The rollover, on while IsEnabled.</summary>
    public class RolloverModifier : FrameworkElement { }
}

namespace SciChart.Charting.Visuals.Axes
{
    public enum AxisAlignment { Default, Left, Right, Top, Bottom }

    public enum AutoRange { Once, Always, Never }

    public interface IAxis
    {
        string Id { get; }
        Style MajorGridLineStyle { get; set; }
        Style MinorGridLineStyle { get; set; }
    }

    /// <summary>An axis made from its view model (the DataContext): its Id is the view model's.</summary>
    public class NumericAxis : FrameworkElement, IAxis
    {
        public string Id => (DataContext as IAxisViewModel)?.Id;
        public Style MajorGridLineStyle { get; set; }
        public Style MinorGridLineStyle { get; set; }
    }

    public class AxisCollection : ObservableCollection<IAxis>
    {
        public IAxis GetAxisById(string id)
        {
            foreach (IAxis axis in this)
            {
                if (axis.Id == id)
                {
                    return axis;
                }
            }
            return null;
        }
    }
}

namespace SciChart.Charting.Visuals.RenderableSeries
{
    public interface IRenderableSeries
    {
        object DataContext { get; set; }
        double[] StrokeDashArray { get; set; }
    }

    public class BaseRenderableSeries : FrameworkElement, IRenderableSeries
    {
        public static readonly DependencyProperty StrokeProperty =
            DependencyProperty.Register("Stroke", typeof(Color), typeof(BaseRenderableSeries));
        public static readonly DependencyProperty StrokeThicknessProperty =
            DependencyProperty.Register("StrokeThickness", typeof(int), typeof(BaseRenderableSeries));
        public static readonly DependencyProperty StrokeDashArrayProperty =
            DependencyProperty.Register("StrokeDashArray", typeof(double[]), typeof(BaseRenderableSeries));

        public double[] StrokeDashArray
        {
            get => (double[])GetValue(StrokeDashArrayProperty);
            set => SetValue(StrokeDashArrayProperty, value);
        }
    }
}

namespace SciChart.Charting.Model.DataSeries
{
    public interface IPointMetadata : INotifyPropertyChanged
    {
        bool IsSelected { get; set; }
    }

    public interface IDataSeries
    {
        string SeriesName { get; set; }
        int Count { get; }
        void InvalidateParentSurface(RangeMode rangeMode);
    }

    public class DataSeries : IDataSeries
    {
        public string SeriesName { get; set; }
        public virtual int Count => 0;
        public void InvalidateParentSurface(RangeMode rangeMode) { }
    }

    public enum RangeMode { None, ZoomToFit, ZoomToFitY }
}

namespace SciChart.Charting.Model.DataSeries
{
    public class XyDataSeries<T> : DataSeries
    {
        private readonly List<(T X, T Y, IPointMetadata Metadata)> _points = new List<(T, T, IPointMetadata)>();
        public override int Count => _points.Count;
        public void Append(T x, T y, IPointMetadata metadata = null) => _points.Add((x, y, metadata));
        public void Update(int index, T y, IPointMetadata metadata = null) => _points[index] = (_points[index].X, y, metadata);
    }

    public class XyzDataSeries<TX, TY, TZ> : DataSeries
    {
        private readonly List<(TX X, TY Y, TZ Z, IPointMetadata Metadata)> _points = new List<(TX, TY, TZ, IPointMetadata)>();
        public override int Count => _points.Count;
        public void Append(TX x, TY y, TZ z, IPointMetadata metadata = null) => _points.Add((x, y, z, metadata));
        public void Update(int index, TY y, TZ z, IPointMetadata metadata = null) => _points[index] = (_points[index].X, y, z, metadata);
    }

    public class XyyDataSeries<T> : DataSeries
    {
        private readonly List<(T X, T Y, T Y1)> _points = new List<(T, T, T)>();
        public override int Count => _points.Count;
        public void Append(T x, T y, T y1) => _points.Add((x, y, y1));
    }
}

namespace SciChart.Charting.Model.DataSeries.Heatmap2DArrayDataSeries
{
    public class UniformHeatmapDataSeries<TX, TY, TZ> : SciChart.Charting.Model.DataSeries.DataSeries
    {
        private readonly TZ[,] _zValues;
        public UniformHeatmapDataSeries(TZ[,] zValues, TX xStart, TX xStep, TY yStart, TY yStep) { _zValues = zValues; }
        public override int Count => _zValues.Length;
        public void UpdateZValue(int yIndex, int xIndex, TZ z) => _zValues[yIndex, xIndex] = z;
    }

    public class NonUniformHeatmapDataSeries<TZ> : SciChart.Charting.Model.DataSeries.DataSeries
    {
        private readonly TZ[,] _zValues;
        public NonUniformHeatmapDataSeries(TZ[,] zValues, Func<int, double> xCellMapping, Func<int, double> yCellMapping) { _zValues = zValues; }
        public override int Count => _zValues.Length;
        public void UpdateZValue(int yIndex, int xIndex, TZ z) => _zValues[yIndex, xIndex] = z;
    }
}

namespace SciChart.Charting.Visuals.PointMarkers
{
    public class BasePointMarker
    {
        public double Width { get; set; }
        public double Height { get; set; }
        public Color Stroke { get; set; }
        public Color Fill { get; set; }
    }
    public class EllipsePointMarker : BasePointMarker { }
    public class SquarePointMarker : BasePointMarker { }
    public class TrianglePointMarker : BasePointMarker { }
    public class CrossPointMarker : BasePointMarker { }
    public class InvertedTrianglePointMarker : BasePointMarker { }
    public class XPointMarker : BasePointMarker { }
}

namespace SciChart.Charting.Visuals.RenderableSeries
{
    public enum DrawingMode { DigitalLine, Line }

    public class HeatmapColorPalette
    {
        public double Minimum { get; set; }
        public double Maximum { get; set; }
        public ObservableCollection<GradientStop> GradientStops { get; set; }
    }
}

namespace SciChart.Charting.Visuals.PaletteProviders
{
    using SciChart.Charting.Model.DataSeries;

    public interface IPaletteProvider
    {
        void OnBeginSeriesDraw(IRenderableSeries rSeries);
    }
    public interface IStrokePaletteProvider : IPaletteProvider
    {
        Color? OverrideStrokeColor(IRenderableSeries rSeries, int index, IPointMetadata metadata);
    }
    public interface IFillPaletteProvider : IPaletteProvider
    {
        Brush OverrideFillBrush(IRenderableSeries rSeries, int index, IPointMetadata metadata);
    }
    public interface IPointMarkerPaletteProvider : IPaletteProvider
    {
        PointPaletteInfo? OverridePointMarker(IRenderableSeries rSeries, int index, IPointMetadata metadata);
    }
    public struct PointPaletteInfo
    {
        public Color? Fill { get; set; }
        public Color? Stroke { get; set; }
    }
}

namespace SciChart.Charting.Visuals.Annotations
{
    public enum AnnotationCanvas { AboveChart, BelowChart }
    public enum LabelPlacement { Auto, Top, Bottom, Left, Right, TopLeft, TopRight, BottomLeft, BottomRight }

    /// <summary>An annotation made from its view model (the DataContext).</summary>
    public class AnnotationBase : FrameworkElement { }

    public class AnnotationLabel
    {
        public LabelPlacement LabelPlacement { get; set; }
        public Brush Foreground { get; set; }
    }
}

namespace SciChart.Charting.Model.ChartSeries
{
    using SciChart.Charting.Model.DataSeries;
    using SciChart.Charting.Visuals.Annotations;
    using SciChart.Charting.Visuals.PaletteProviders;
    using SciChart.Charting.Visuals.PointMarkers;

    /// <summary>Base of the chart element view models: raises PropertyChanged for every set.</summary>
    public class BaseSciChartElementViewModel : INotifyPropertyChanged
    {
        private readonly Dictionary<string, object> _values = new Dictionary<string, object>();
        public event PropertyChangedEventHandler PropertyChanged;

        protected T Get<T>(T fallback = default, [System.Runtime.CompilerServices.CallerMemberName] string name = null)
            => _values.TryGetValue(name, out object value) ? (T)value : fallback;

        protected void Set<T>(T value, [System.Runtime.CompilerServices.CallerMemberName] string name = null)
        {
            _values[name] = value;
            PropertyChanged?.Invoke(this, new PropertyChangedEventArgs(name));
        }
    }

    public interface IAxisCoreViewModel
    {
        string AxisTitle { get; set; }
        AutoRange AutoRange { get; set; }
        bool FlipCoordinates { get; set; }
        string TextFormatting { get; set; }
        IRange VisibleRange { get; set; }
        bool AutoTicks { get; set; }
    }

    public interface IAxisViewModel : IAxisCoreViewModel
    {
        AxisAlignment AxisAlignment { get; set; }
        double TitleFontSize { get; set; }
        string Id { get; set; }
    }

    public class AxisCoreViewModel : BaseSciChartElementViewModel, IAxisCoreViewModel
    {
        public string AxisTitle { get => Get<string>(); set => Set(value); }
        public AutoRange AutoRange { get => Get<AutoRange>(); set => Set(value); }
        public bool FlipCoordinates { get => Get<bool>(); set => Set(value); }
        public string TextFormatting { get => Get<string>(); set => Set(value); }
        public IRange VisibleRange { get => Get<IRange>(); set => Set(value); }
        public bool AutoTicks { get => Get(true); set => Set(value); }
        public double FontSize { get => Get<double>(); set => Set(value); }
        public IComparable MajorDelta { get => Get<IComparable>(); set => Set(value); }
        public IComparable MinorDelta { get => Get<IComparable>(); set => Set(value); }
        public bool DrawMajorBands { get => Get<bool>(); set => Set(value); }
        public bool DrawMajorGridLines { get => Get(true); set => Set(value); }
        public bool DrawMinorGridLines { get => Get<bool>(); set => Set(value); }
    }

    public class AxisBaseViewModel : AxisCoreViewModel, IAxisViewModel
    {
        public AxisAlignment AxisAlignment { get => Get<AxisAlignment>(); set => Set(value); }
        public double TitleFontSize { get => Get<double>(); set => Set(value); }
        public string Id { get => Get<string>(); set => Set(value); }
    }

    public class NumericAxisViewModel : AxisBaseViewModel { }
    public class LogarithmicNumericAxisViewModel : NumericAxisViewModel { }

    public interface IRenderableSeriesViewModel
    {
        IDataSeries DataSeries { get; set; }
        Color Stroke { get; set; }
        int StrokeThickness { get; set; }
        string XAxisId { get; set; }
        string YAxisId { get; set; }
        IPaletteProvider PaletteProvider { get; set; }
        bool IsVisible { get; set; }
    }

    public class BaseRenderableSeriesViewModel : BaseSciChartElementViewModel, IRenderableSeriesViewModel
    {
        public IDataSeries DataSeries { get => Get<IDataSeries>(); set => Set(value); }
        public Color Stroke { get => Get<Color>(); set => Set(value); }
        public int StrokeThickness { get => Get(1); set => Set(value); }
        public string XAxisId { get => Get<string>(); set => Set(value); }
        public string YAxisId { get => Get<string>(); set => Set(value); }
        public IPaletteProvider PaletteProvider { get => Get<IPaletteProvider>(); set => Set(value); }
        public bool IsVisible { get => Get(true); set => Set(value); }
        public bool AntiAliasing { get => Get<bool>(); set => Set(value); }
        public double Opacity { get => Get(1.0); set => Set(value); }
    }

    public class LineRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public BasePointMarker PointMarker { get => Get<BasePointMarker>(); set => Set(value); }
    }

    public class StackedMountainRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public Brush Fill { get => Get<Brush>(); set => Set(value); }
        public string StackedGroupId { get => Get<string>(); set => Set(value); }
    }

    public class StackedColumnRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public Brush Fill { get => Get<Brush>(); set => Set(value); }
        public string StackedGroupId { get => Get<string>(); set => Set(value); }
    }

    public class BubbleRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public Color BubbleColor { get => Get<Color>(); set => Set(value); }
        public bool AutoZRange { get => Get<bool>(); set => Set(value); }
        public double ZScaleFactor { get => Get<double>(); set => Set(value); }
        public double MaxBubbleSizeInPixels { get => Get<double>(); set => Set(value); }
    }

    public class UniformContourRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public HeatmapColorPalette ColorMap { get => Get<HeatmapColorPalette>(); set => Set(value); }
        public DrawingMode DrawingMode { get => Get<DrawingMode>(); set => Set(value); }
        public double ZMin { get => Get<double>(); set => Set(value); }
        public double ZMax { get => Get<double>(); set => Set(value); }
        public double ZStep { get => Get<double>(); set => Set(value); }
        public Style MajorLineStyle { get => Get<Style>(); set => Set(value); }
    }

    public class NonUniformHeatmapRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public HeatmapColorPalette ColorMap { get => Get<HeatmapColorPalette>(); set => Set(value); }
    }

    public class BandRenderableSeriesViewModel : BaseRenderableSeriesViewModel
    {
        public Color Fill { get => Get<Color>(); set => Set(value); }
        public Color FillY1 { get => Get<Color>(); set => Set(value); }
    }

    public interface IAnnotationViewModel
    {
        bool IsHidden { get; set; }
    }

    public class LineAnnotationViewModel : BaseSciChartElementViewModel, IAnnotationViewModel
    {
        public AnnotationCanvas AnnotationCanvas { get => Get<AnnotationCanvas>(); set => Set(value); }
        public IComparable X1 { get => Get<IComparable>(); set => Set(value); }
        public IComparable Y1 { get => Get<IComparable>(); set => Set(value); }
        public string XAxisId { get => Get<string>(); set => Set(value); }
        public string YAxisId { get => Get<string>(); set => Set(value); }
        public bool IsHidden { get => Get<bool>(); set => Set(value); }
        public double StrokeThickness { get => Get(1.0); set => Set(value); }
        public Color? Stroke { get => Get<Color?>(); set => Set(value); }
    }

    public class LineAnnotationWithLabelsBaseViewModel : LineAnnotationViewModel
    {
        public ObservableCollection<AnnotationLabel> AnnotationLabels { get => Get(new ObservableCollection<AnnotationLabel>()); set => Set(value); }
        public bool ShowLabel { get => Get(true); set => Set(value); }
        public double FontSize { get => Get<double>(); set => Set(value); }
    }

    public class VerticalLineAnnotationViewModel : LineAnnotationWithLabelsBaseViewModel { }
    public class HorizontalLineAnnotationViewModel : LineAnnotationWithLabelsBaseViewModel { }
}


namespace SciChart.Charting.Visuals.SeriesSelection { internal class NamespaceMarker { } }
namespace SciChart.Charting.Themes { internal class NamespaceMarker { } }
namespace SciChart.Charting.Model.ChartSeries.Core { internal class NamespaceMarker { } }
