// Stand-in for the SciChart WPF 3D charting library (a renderer): the types and members that the
// Viewer's code and XAML use, so that it builds. Nothing is drawn; view models keep their values,
// and the surface's binding extensions make one series per series view model and an axis per axis
// view model.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Globalization;
using System.Threading.Tasks;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Data;
using System.Windows.Markup;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals;
using SciChart.Charting3D.Axis;
using SciChart.Charting3D.Model;
using SciChart.Charting3D.RenderableSeries;
using SciChart.Data.Model;

namespace SciChart.Charting3D
{
    public static class SciChart2D3DInitializer
    {
        public static Task LoadLibrariesAndLicenseAsync(string licenseKey, string nativeLibrariesPath) => Task.CompletedTask;
    }

    public class Vector3
    {
        public float X { get; set; }
        public float Y { get; set; }
        public float Z { get; set; }
    }

    public class Camera3D
    {
        public Vector3 Position { get; set; } = new Vector3();
    }

    public class SceneEntityCollection : ObservableCollection<object> { }

    public class RootSceneEntity
    {
        public SceneEntityCollection Children { get; } = new SceneEntityCollection();
    }

    public class Viewport3D
    {
        public RootSceneEntity RootEntity { get; } = new RootSceneEntity();
    }

    public class SciChart3DSurface : Control
    {
        public static readonly DependencyProperty RenderableSeriesProperty =
            DependencyProperty.Register(nameof(RenderableSeries), typeof(ObservableCollection<IRenderableSeries3D>), typeof(SciChart3DSurface));
        public static readonly DependencyProperty XAxisProperty = DependencyProperty.Register(nameof(XAxis), typeof(IAxis3D), typeof(SciChart3DSurface));
        public static readonly DependencyProperty YAxisProperty = DependencyProperty.Register(nameof(YAxis), typeof(IAxis3D), typeof(SciChart3DSurface));
        public static readonly DependencyProperty ZAxisProperty = DependencyProperty.Register(nameof(ZAxis), typeof(IAxis3D), typeof(SciChart3DSurface));

        public Viewport3D Viewport3D { get; } = new Viewport3D();

        public ObservableCollection<IRenderableSeries3D> RenderableSeries
        {
            get => (ObservableCollection<IRenderableSeries3D>)GetValue(RenderableSeriesProperty);
            set => SetValue(RenderableSeriesProperty, value);
        }

        public IAxis3D XAxis { get => (IAxis3D)GetValue(XAxisProperty); set => SetValue(XAxisProperty, value); }
        public IAxis3D YAxis { get => (IAxis3D)GetValue(YAxisProperty); set => SetValue(YAxisProperty, value); }
        public IAxis3D ZAxis { get => (IAxis3D)GetValue(ZAxisProperty); set => SetValue(ZAxisProperty, value); }
        public Vector3 WorldDimensions { get; set; } = new Vector3 { X = 300, Y = 200, Z = 300 };
        public Camera3D Camera { get; set; } = new Camera3D();

        /// <summary>The stand-in draws nothing, so the image is a blank one of the control's size.</summary>
        public BitmapSource ExportToBitmapSource()
        {
            int width = Math.Max(1, (int)ActualWidth), height = Math.Max(1, (int)ActualHeight);
            return BitmapSource.Create(width, height, 96, 96, PixelFormats.Bgra32, null, new byte[width * height * 4], width * 4);
        }
    }

    /// <summary>RenderableSeries="{s3D:SeriesBinding ...}": one series per series view model.</summary>
    public class SeriesBinding : CollectionBinding<ObservableCollection<IRenderableSeries3D>, BaseRenderableSeries3D>
    {
        public SeriesBinding(string path) : base(path) { }
    }

    /// <summary>
    /// XAxis, YAxis or ZAxis="{s3D:AxisBinding ...}": an axis for the axis view model at Path (none
    /// for none); the same view model announced again keeps its axis.
    /// </summary>
    public class AxisBinding : MarkupExtension
    {
        private sealed class AxisConverter : IValueConverter
        {
            private object _viewModel;
            private IAxis3D _axis;

            public object Convert(object value, Type targetType, object parameter, CultureInfo culture)
            {
                if (!ReferenceEquals(value, _viewModel))
                {
                    _viewModel = value;
                    _axis = value is null ? null : new NumericAxis3D();
                }
                return _axis;
            }

            public object ConvertBack(object value, Type targetType, object parameter, CultureInfo culture) => throw new NotSupportedException();
        }

        public AxisBinding(string path) => Path = path;

        public string Path { get; set; }

        public override object ProvideValue(IServiceProvider serviceProvider)
            => new Binding(Path) { Converter = new AxisConverter() }.ProvideValue(serviceProvider);
    }
}

namespace SciChart.Charting3D.Axis
{
    public interface ICoordinateCalculator
    {
        double GetCoordinate(double dataValue);
    }

    public interface IAxis3D
    {
        Style MajorGridLineStyle { get; set; }
        Style MinorGridLineStyle { get; set; }
        IRange VisibleRange { get; set; }
        ICoordinateCalculator GetCurrentCoordinateCalculator();
    }

    public class NumericAxis3D : IAxis3D
    {
        private class LinearCalculator : ICoordinateCalculator
        {
            private readonly double _min, _max, _size;
            public LinearCalculator(double min, double max, double size) { _min = min; _max = max; _size = size; }
            public double GetCoordinate(double dataValue) => _max == _min ? 0 : (dataValue - _min) / (_max - _min) * _size;
        }

        public Style MajorGridLineStyle { get; set; }
        public Style MinorGridLineStyle { get; set; }
        public IRange VisibleRange { get; set; } = new DoubleRange(0, 10);
        public ICoordinateCalculator GetCurrentCoordinateCalculator()
            => new LinearCalculator(Convert.ToDouble(VisibleRange.Min), Convert.ToDouble(VisibleRange.Max), 300);
    }
}

namespace SciChart.Charting3D.Model
{
    public interface IDataSeries3D
    {
        string SeriesName { get; set; }
    }

    public class DataSeries3D : IDataSeries3D
    {
        public string SeriesName { get; set; }
        public void InvalidateParentSurface(SciChart.Charting.Model.DataSeries.RangeMode rangeMode) { }
    }

    public class PointMetadata3D
    {
        public PointMetadata3D(Color vertexColor, float scale, bool isSelected, object tag)
        {
            VertexColor = vertexColor;
            Scale = scale;
            IsSelected = isSelected;
            Tag = tag;
        }
        public Color VertexColor { get; set; }
        public float Scale { get; set; }
        public bool IsSelected { get; set; }
        public object Tag { get; set; }
    }

    public class XyzDataSeries3D<T> : DataSeries3D
    {
        private readonly List<(T X, T Y, T Z, PointMetadata3D Metadata)> _points = new List<(T, T, T, PointMetadata3D)>();
        public int Count => _points.Count;
        public void Append(T x, T y, T z, PointMetadata3D metadata = null) => _points.Add((x, y, z, metadata));
        public void Update(int index, T x, T y, T z, PointMetadata3D metadata = null) => _points[index] = (x, y, z, metadata);
    }

    public class NonUniformGridDataSeries3D<T> : DataSeries3D
    {
        private readonly T[,] _yValues;
        public NonUniformGridDataSeries3D(int xSize, int zSize, Func<int, double> xPositionMapping, Func<int, double> zPositionMapping)
        {
            _yValues = new T[zSize, xSize];
        }
        public T this[int zIndex, int xIndex] { get => _yValues[zIndex, xIndex]; set => _yValues[zIndex, xIndex] = value; }
    }
}

namespace SciChart.Charting3D.Model.DataSeries.Waterfall
{
    public class WaterfallDataSeries3D<T> : DataSeries3D
    {
        private readonly Dictionary<(int, int), T> _yValues = new Dictionary<(int, int), T>();
        public WaterfallDataSeries3D(int sliceCount, T[] xValues) { }
        public T this[int sliceIndex, int pointIndex]
        {
            get => _yValues.TryGetValue((sliceIndex, pointIndex), out T value) ? value : default;
            set => _yValues[(sliceIndex, pointIndex)] = value;
        }
    }
}

namespace SciChart.Charting3D.PointMarkers
{
    public class BasePointMarker3D
    {
        public float Size { get; set; }
        public Color Fill { get; set; }
    }
    public class SpherePointMarker3D : BasePointMarker3D { }
    public class CubePointMarker3D : BasePointMarker3D { }
    public class PyramidPointMarker3D : BasePointMarker3D { }
    public class QuadPointMarker3D : BasePointMarker3D { }
    public class TrianglePointMarker3D : BasePointMarker3D { }
    public class PixelPointMarker3D : BasePointMarker3D { }
    public class CylinderPointMarker3D : BasePointMarker3D { }
}

namespace SciChart.Charting3D.RenderableSeries
{
    public interface IRenderableSeries3D { }

    /// <summary>A series made from its view model (the DataContext).</summary>
    public class BaseRenderableSeries3D : FrameworkElement, IRenderableSeries3D { }

    public interface IPaletteProvider3D { }

    public interface ISurfaceMeshPaletteProvider3D : IPaletteProvider3D
    {
        void OnAttach(IRenderableSeries3D renderSeries);
        void OnDetached();
        Color? OverrideCellColor(IRenderableSeries3D series, int xIndex, int zIndex);
    }

    public enum DrawMeshAs { SolidMesh, Wireframe, SolidWireframe, SolidWithContours, SolidWireframeWithContours, Contours }

    public class MeshColorPalette { }

    public class SolidColorBrushPalette : MeshColorPalette
    {
        public Color Fill { get; set; }
    }
}

namespace SciChart.Charting3D.Model.ChartSeries
{
    using SciChart.Charting3D.PointMarkers;
    using SciChart.Charting3D.Visuals.RenderableSeries;

    public class NumericAxis3DViewModel : AxisCoreViewModel { }
    public class LogarithmicNumericAxis3DViewModel : NumericAxis3DViewModel { }

    public class BaseRenderableSeries3DViewModel : BaseSciChartElementViewModel, IRenderableSeries3DViewModel
    {
        public IDataSeries3D DataSeries { get => Get<IDataSeries3D>(); set => Set(value); }
        public Color Stroke { get => Get<Color>(); set => Set(value); }
        public IPaletteProvider3D PaletteProvider { get => Get<IPaletteProvider3D>(); set => Set(value); }
        public bool IsVisible { get => Get(true); set => Set(value); }
        public double Opacity { get => Get(1.0); set => Set(value); }
    }

    public class ScatterRenderableSeries3DViewModel : BaseRenderableSeries3DViewModel
    {
        public BasePointMarker3D PointMarker { get => Get<BasePointMarker3D>(); set => Set(value); }
    }

    public class ColumnRenderableSeries3DViewModel : ScatterRenderableSeries3DViewModel
    {
        public Type ColumnShape { get => Get<Type>(); set => Set(value); }
    }

    public class WaterfallRenderableSeries3DViewModel : BaseRenderableSeries3DViewModel
    {
        public float StrokeThickness { get => Get<float>(); set => Set(value); }
    }

    public class SurfaceMeshRenderableSeries3DViewModel : BaseRenderableSeries3DViewModel
    {
        public DrawMeshAs DrawMeshAs { get => Get<DrawMeshAs>(); set => Set(value); }
        public MeshColorPalette MeshColorPalette { get => Get<MeshColorPalette>(); set => Set(value); }
        public bool DrawSkirt { get => Get(true); set => Set(value); }
    }
}

namespace SciChart.Charting3D.Visuals.RenderableSeries
{
    public interface IRenderableSeries3DViewModel
    {
        IDataSeries3D DataSeries { get; set; }
        Color Stroke { get; set; }
        IPaletteProvider3D PaletteProvider { get; set; }
    }
}
namespace SciChart.Charting3D.Visuals.Axes { internal class NamespaceMarker { } }

namespace SciChart.Charting3D.Primitives
{
    public enum TSRRenderMode { TRIANGLES, LINES, POINTS }

    public interface IImmediateLitMeshContext : IDisposable
    {
        void SetVertexColor(Color color);
        void Normal3(float x, float y, float z);
        void SetVertex3(float x, float y, float z);
    }

    public static class VXccelEngine3D
    {
        public static void PushRasterizerState(object rasterizerState) { }
        public static void PopRasterizerState() { }
    }

    public class RasterizerStates
    {
        public static RasterizerStates Default { get; } = new RasterizerStates();
        public object TSRRasterizerState { get; } = new object();
    }
}

namespace SciChart.Charting3D.Interop
{
    using SciChart.Charting3D.Primitives;

    public enum eSCRTSceneEntityKind { SCRT_SCENE_ENTITY_KIND_OPAQUE, SCRT_SCENE_ENTITY_KIND_TRANSPARENT }

    public class SCRTSceneEntity { }

    public interface IRenderPassInfo3D { }

    /// <summary>A scene object; the stand-in never renders, so RenderScene is only called by callers.</summary>
    public abstract class BaseSceneEntity<T>
    {
        private class LitMeshContext : IImmediateLitMeshContext
        {
            public void SetVertexColor(Color color) { }
            public void Normal3(float x, float y, float z) { }
            public void SetVertex3(float x, float y, float z) { }
            public void Dispose() { }
        }

        protected BaseSceneEntity(T nativeEntity) { }
        public abstract eSCRTSceneEntityKind GetKind();
        public abstract void RenderScene(IRenderPassInfo3D rpi);
        protected IImmediateLitMeshContext BeginLitMesh(TSRRenderMode mode) => new LitMeshContext();
    }
}
