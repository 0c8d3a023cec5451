/*
 * Builds SciChart 3D renderable series view models from a SeriesModel and fills their data series
 * from a ParametricStudyModel. Each data series is a two-dimensional slice of the study's
 * parameter grid: the independents chosen as X and Z are swept over all their values, every other
 * independent stays at the caller's current index, and Y is read from one dependent. The styling
 * setters cast the shared base view model to IRenderableSeries3DViewModel and change only the
 * series kinds they concern. Update3DDataSeries rewrites an existing series in place in the same
 * sweep order as the matching builder.
 */
using Viewer.Generic.SciChartWrapper;
using ParametricDataDotNetStandard.Model;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting3D.Model;
using SciChart.Charting3D.Model.ChartSeries;
using SciChart.Charting3D.Model.DataSeries.Waterfall;
using SciChart.Charting3D.PointMarkers;
using SciChart.Charting3D.RenderableSeries;
using SciChart.Charting3D.Visuals.RenderableSeries;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Media;

namespace Viewer.Generic.ChartLibrary
{
    /// <summary>
    /// Stateless helpers; every value they use comes from the SeriesModel, the ParametricStudyModel
    /// and the view model passed in.
    /// </summary>
    internal static class Series3DLibrary
    {
        /// <summary>
        /// Picks the SciChart view model class for the series type. Bubble3D shares the scatter
        /// view model, because bubbles differ from scatter points only in the per-point size set
        /// later in GetXyzDataSeries3D. Any other series type throws InvalidOperationException.
        /// </summary>
        internal static IRenderableSeries3DViewModel Create3DViewModel(SeriesModel seriesModel)
        {
            IRenderableSeries3DViewModel viewModel;

            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Scatter3D:
                    viewModel = new ScatterRenderableSeries3DViewModel();
                    break;
                case SeriesModel.SeriesTypes.Column3D:
                    viewModel = new ColumnRenderableSeries3DViewModel();
                    break;
                case SeriesModel.SeriesTypes.Waterfall3D:
                    viewModel = new WaterfallRenderableSeries3DViewModel();
                    break;
                case SeriesModel.SeriesTypes.Surface3D:
                    viewModel = new SurfaceMeshRenderableSeries3DViewModel();
                    break;
                case SeriesModel.SeriesTypes.Bubble3D:
                    viewModel = new ScatterRenderableSeries3DViewModel();
                    break;
                // Reached by 2D or unknown series types, which have no 3D view model here.
                default:
                    throw new System.InvalidOperationException();
            }

            return viewModel;
        }

        /// <summary>
        /// Casting throws InvalidCastException if the view model is not a 3D series. DataSeries is
        /// dereferenced, so it must already hold a series, such as the one Set3DDataSeries assigns.
        /// </summary>
        internal static void Set3DName(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            viewModel.DataSeries.SeriesName = seriesModel.Title;
        }

        /// <summary>
        /// Same as the overload above, but takes the name directly instead of the series title.
        /// </summary>
        internal static void Set3DName(string name, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            viewModel.DataSeries.SeriesName = name;
        }

        /// <summary>
        /// Chooses one marker color from the series' color source, then sets marker shape, size and
        /// fill. Only scatter view models, which Create3DViewModel also uses for Bubble3D, get a
        /// marker; other view models are left unchanged. An unknown color source still throws here,
        /// even for those other view models.
        /// </summary>
        internal static void Set3DMarker(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            Color color;
            // YDataSource uses the color assigned to the plotted dependent, Custom uses the user's
            // color, and Colormap takes the color at position 0.0, the low end of the colormap.
            switch (seriesModel.ColorSource)
            {
                case SeriesModel.ColorSources.YDataSource:
                    color = dataModel.DependentColors[seriesModel.YDataSourceIndex].ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Custom:
                    color = seriesModel.ColorCustom.ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Colormap:
                    color = Colormapping.GetNearestColormapColor(0.0f, seriesModel.Colormap);
                    break;
                default:
                    throw new System.NotImplementedException();
            }

            // A type switch with only a scatter case, so column, waterfall and surface view models
            // fall through untouched.
            switch (viewModel)
            {
                case ScatterRenderableSeries3DViewModel scatterViewModel:

                    switch (seriesModel.MarkerType)
                    {
                        case SeriesModel.MarkerTypes.Circle:
                            scatterViewModel.PointMarker = new SpherePointMarker3D();
                            break;
                        case SeriesModel.MarkerTypes.Square:
                            scatterViewModel.PointMarker = new CubePointMarker3D();
                            break;
                        case SeriesModel.MarkerTypes.Triangle:
                            scatterViewModel.PointMarker = new PyramidPointMarker3D();
                            break;
                        case SeriesModel.MarkerTypes.Cross:
                            scatterViewModel.PointMarker = new QuadPointMarker3D();
                            break;
                        case SeriesModel.MarkerTypes.InvertedTriangle:
                            scatterViewModel.PointMarker = new TrianglePointMarker3D();
                            break;
                        case SeriesModel.MarkerTypes.X:
                            scatterViewModel.PointMarker = new PixelPointMarker3D();
                            break;
                        // Any marker type without a mapping above throws NotImplementedException.
                        default:
                            throw new System.NotImplementedException();
                    }

                    // The fill is a single color for every marker, so colormapped scatter points
                    // get their varied colors from the per-point metadata in GetXyzDataSeries3D,
                    // not from this fill.
                    scatterViewModel.PointMarker.Size = seriesModel.MarkerSize;
                    scatterViewModel.PointMarker.Fill = color;

                    break;
            }
        }

        /// <summary>
        /// Gives column series cylinder-shaped columns; other view model types are unaffected.
        /// </summary>
        internal static void Set3DColumnShape(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            if (viewModel is ColumnRenderableSeries3DViewModel columnViewModel)
            {
                columnViewModel.ColumnShape = typeof(CylinderPointMarker3D);
            }
        }

        /// <summary>
        /// Makes surface meshes draw as solid faces with wireframe and contour lines; other view
        /// model types are unaffected.
        /// </summary>
        internal static void Set3DSurfaceMesh(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            if (viewModel is SurfaceMeshRenderableSeries3DViewModel meshViewModel)
            {
                meshViewModel.DrawMeshAs = DrawMeshAs.SolidWireframeWithContours;
            }
        }

        /// <summary>
        /// Resolves the series color the same way as Set3DMarker; a non-null overrideColor replaces
        /// it. Only surface and waterfall series use the color here. The call ends by resetting the
        /// palette provider, so the provider always reflects the current color source after a color
        /// change.
        /// </summary>
        internal static void Set3DColor(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel, Color? overrideColor = null)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            Color color;
            switch (seriesModel.ColorSource)
            {
                case SeriesModel.ColorSources.YDataSource:
                    color = dataModel.DependentColors[seriesModel.YDataSourceIndex].ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Custom:
                    color = seriesModel.ColorCustom.ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Colormap:
                    color = Colormapping.GetNearestColormapColor(0.0f, seriesModel.Colormap);
                    break;
                default:
                    throw new System.NotImplementedException();
            }
            if (overrideColor != null)
            {
                color = overrideColor.Value;
            }

            // Scatter, bubble and column series are not touched by this switch; their colors come
            // from marker fill and point metadata.
            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Surface3D:
                    viewModel.Stroke = color;

                    // This cast throws if a Surface3D series model is paired with a view model not
                    // made by Create3DViewModel for that type. The solid palette paints the whole
                    // mesh in one color unless a colormap palette provider overrides it.
                    SurfaceMeshRenderableSeries3DViewModel meshViewModel = (SurfaceMeshRenderableSeries3DViewModel)viewModel;
                    meshViewModel.MeshColorPalette = new SolidColorBrushPalette { Fill = color };

                    break;
                case SeriesModel.SeriesTypes.Waterfall3D:
                    viewModel.Stroke = color;
                    break;
            }

            Set3DPaletteProvider(dataModel, seriesModel, baseViewModel);
        }

        /// <summary>
        /// A new SciChartWrapperMeshPalette is built on each call but assigned only for the
        /// Colormap source. Any other source sets PaletteProvider to null, which clears a provider
        /// left from an earlier colormap setting.
        /// </summary>
        internal static void Set3DPaletteProvider(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            SciChartWrapperMeshPalette paletteProvider = new SciChartWrapperMeshPalette(dataModel, seriesModel);
            viewModel.PaletteProvider = seriesModel.ColorSource == SeriesModel.ColorSources.Colormap ? paletteProvider : null;
        }

        /// <summary>
        /// Forces full opacity on surface meshes; other series types are not changed.
        /// </summary>
        internal static void Set3DSurfaceOpacity(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel, Color? overrideColor = null)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Surface3D:
                    SurfaceMeshRenderableSeries3DViewModel meshViewModel = (SurfaceMeshRenderableSeries3DViewModel)viewModel;
                    meshViewModel.Opacity = 1.0;
                    break;
            }
        }

        /// <summary>
        /// Turns off the skirt that SciChart can draw down from the surface edges; applies to
        /// surfaces only.
        /// </summary>
        internal static void Set3DSurfaceSkirtVisible(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel, Color? overrideColor = null)
        {
            IRenderableSeries3DViewModel viewModel = (IRenderableSeries3DViewModel)baseViewModel;

            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Surface3D:
                    SurfaceMeshRenderableSeries3DViewModel meshViewModel = (SurfaceMeshRenderableSeries3DViewModel)viewModel;
                    meshViewModel.DrawSkirt = false;
                    break;
            }
        }

        /// <summary>
        /// Sets a 2-unit stroke on waterfall series only. Unlike the other setters, it takes the 3D
        /// view model interface directly, so no cast from the base view model is needed.
        /// </summary>
        internal static void Set3DWaterfallStrokeThickness(SeriesModel seriesModel, IRenderableSeries3DViewModel viewModel, Color? overrideColor = null)
        {
            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Waterfall3D:
                    WaterfallRenderableSeries3DViewModel waterfallViewModel = (WaterfallRenderableSeries3DViewModel)viewModel;
                    waterfallViewModel.StrokeThickness = 2.0f;
                    break;
            }
        }

        /// <summary>
        /// Builds a new data series for the series at targetSeriesKeyPrimary and replaces the view
        /// model's DataSeries with it. localIndicies holds one position per independent and fixes
        /// the slice through the parameter grid; the X and Z entries are overwritten during the
        /// sweep.
        /// </summary>
        internal static void Set3DDataSeries(int targetSeriesKeyPrimary, List<int> localIndicies, ChartModel chartModel, ParametricStudyModel dataModel, IRenderableSeries3DViewModel viewModel)
        {
            // With no current indices there is nothing to sample, so the view model keeps whatever
            // data series it already had.
            if (localIndicies == null) { return; }

            SeriesModel seriesModel = chartModel.Series[targetSeriesKeyPrimary];
            IRenderableSeries3DViewModel renderableViewModel = viewModel;

            IDataSeries3D dataSeries;
            // Scatter, column and bubble share the XYZ point series. Waterfall and surface need
            // grid-shaped series. Any other type throws InvalidOperationException.
            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Scatter3D:
                case SeriesModel.SeriesTypes.Column3D:
                case SeriesModel.SeriesTypes.Bubble3D:
                    dataSeries = GetXyzDataSeries3D(localIndicies, dataModel, seriesModel);
                    break;
                case SeriesModel.SeriesTypes.Waterfall3D:
                    dataSeries = GetWaterfallDataSeries3D(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex, seriesModel.ColormapDataSourceIndex);
                    break;
                case SeriesModel.SeriesTypes.Surface3D:
                    dataSeries = GetNonUniformGridDataSeries3D(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex, seriesModel.ColormapDataSourceIndex);
                    break;
                default:
                    throw new System.InvalidOperationException();
            }

            renderableViewModel.DataSeries = dataSeries;
        }

        /// <summary>
        /// Refreshes an existing data series in place, for example after the caller moves the slice
        /// through the grid, instead of replacing it. Each case casts the current DataSeries to the
        /// class Set3DDataSeries built for that type. If the series type changed since then, the
        /// cast throws InvalidCastException.
        /// </summary>
        internal static void Update3DDataSeries(int targetSeriesKeyPrimary, List<int> localIndicies, ChartModel chartModel, ParametricStudyModel dataModel, IRenderableSeries3DViewModel viewModel)
        {
            // A null index list leaves the current data as it is, matching Set3DDataSeries.
            if (localIndicies == null) { return; }

            SeriesModel seriesModel = chartModel.Series[targetSeriesKeyPrimary];

            switch (seriesModel.SeriesType)
            {
                case SeriesModel.SeriesTypes.Scatter3D:
                case SeriesModel.SeriesTypes.Column3D:
                case SeriesModel.SeriesTypes.Bubble3D:
                    // Writes by position, so the X and Z independents must have the same value
                    // counts as when the series was built.
                    UpdateXyzDataSeries3D((XyzDataSeries3D<float>)viewModel.DataSeries, localIndicies, dataModel, seriesModel);
                    break;
                case SeriesModel.SeriesTypes.Waterfall3D:
                    UpdateWaterfallDataSeries3D((WaterfallDataSeries3D<float>)viewModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex, seriesModel.ColormapDataSourceIndex);
                    break;
                case SeriesModel.SeriesTypes.Surface3D:
                    UpdateNonUniformGridDataSeries3D((NonUniformGridDataSeries3D<float>)viewModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex, seriesModel.ColormapDataSourceIndex);
                    break;
                default:
                    throw new System.InvalidOperationException();
            }
        }

        /// <summary>
        /// Builds one XYZ point per combination of X and Z values, with Y taken from the dependent
        /// at YDataSourceIndex. Each point carries its own color and size scale in PointMetadata3D.
        /// Without a colormap, the color stays the single value chosen by the switch below for
        /// every point.
        /// </summary>
        private static XyzDataSeries3D<float> GetXyzDataSeries3D(List<int> currentIndicies, ParametricStudyModel dataModel, SeriesModel seriesModel)
        {
            int xIndex = seriesModel.XDataSourceIndex;
            int zIndex = seriesModel.ZDataSourceIndex;
            int yIndex = seriesModel.YDataSourceIndex;

            Color color;
            switch (seriesModel.ColorSource)
            {
                case SeriesModel.ColorSources.YDataSource:
                    color = dataModel.DependentColors[seriesModel.YDataSourceIndex].ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Custom:
                    color = seriesModel.ColorCustom.ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Colormap:
                    color = Colormapping.GetNearestColormapColor(0.0f, seriesModel.Colormap);
                    break;
                default:
                    throw new System.NotImplementedException();
            }

            // Colormap values are normalised against the user-set limits on the series, not the
            // data range.
            float cmapRange = seriesModel.ColormapMaxValue - seriesModel.ColormapMinValue;

            // Bubble sizes are scaled linearly into 1..10. For example, a dependent spanning 0..50
            // with a point value of 25 gives 1 + 9 * 25 / 50 = 5.5.
            float bubbleMinSize = 1.0f;
            float bubbleMaxSize = 10.0f;
            float bubbleRange = bubbleMaxSize - bubbleMinSize;

            // Placeholder limits; only bubble series read valueRange, and they replace these with
            // the bubble dependent's processed minimum and maximum. A dependent whose minimum
            // equals its maximum makes valueRange zero.
            float valueMin = 1.0f;
            float valueMax = 10.0f;
            if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble3D)
            {
                valueMin = dataModel.ProcessedData.DependentMinimums[seriesModel.BubbleDataSourceIndex];
                valueMax = dataModel.ProcessedData.DependentMaximums[seriesModel.BubbleDataSourceIndex];
            }
            float valueRange = valueMax - valueMin;
            // Stays 1.0 for scatter and column points, so only bubble series vary their point
            // scale.
            float bubbleSize = 1.0f;

            // The copy keeps the caller's index list unchanged while X and Z positions are written
            // into it.
            List<int> indexList = currentIndicies.ToList();
            var independentData = dataModel.RawData.IndependentData;
            // The first value list of each independent gives its axis values; its count sets how
            // many grid steps are swept.
            int xCount = independentData[xIndex][0].Count;
            int zCount = independentData[zIndex][0].Count;
            XyzDataSeries3D<float> xyzDataSeries3D = new XyzDataSeries3D<float>();
            // Points are appended X-outer, Z-inner, so the series holds xCount * zCount points in
            // that order, which UpdateXyzDataSeries3D relies on.
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xIndex] = xIndicie;
                    indexList[zIndex] = zIndicie;
                    float x = independentData[xIndex][0][xIndicie];
                    float z = independentData[zIndex][0][zIndicie];
                    // Returns every dependent's value at the grid position in indexList, so Y,
                    // bubble size and a dependent colormap source all come from the same point.
                    var point = dataModel.GetDependentPoint(indexList);
                    float y = point[yIndex];
                    if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble3D)
                    {
                        bubbleSize = bubbleMinSize + bubbleRange * (point[seriesModel.BubbleDataSourceIndex] - valueMin) / valueRange;
                    }
                    if (seriesModel.ColorSource == SeriesModel.ColorSources.Colormap)
                    {
                        // The value is normalised to 0..1 against the series' colormap limits; for
                        // example limits 10..30 and a value of 15 give 0.25. Equal limits make
                        // cmapRange zero. As in the update path, an independent source reads its
                        // value from that independent's first value list.
                        if (seriesModel.ColormapSourceIsIndependent)
                        {
                            int indepIndex = seriesModel.ColormapDataSourceIndex;
                            float colormapValue = independentData[indepIndex][0][indexList[indepIndex]];
                            color = Colormapping.GetNearestColormapColor((colormapValue - seriesModel.ColormapMinValue) / cmapRange, seriesModel.Colormap);
                        }
                        else
                        {
                            color = Colormapping.GetNearestColormapColor((point[seriesModel.ColormapDataSourceIndex] - seriesModel.ColormapMinValue) / cmapRange, seriesModel.Colormap);
                        }
                    }
                    // The PointMetadata3D arguments after color and scale are false and null.
                    xyzDataSeries3D.Append(x, y, z, new PointMetadata3D(color, bubbleSize, false, null));
                }
            }

            return xyzDataSeries3D;
        }

        /// <summary>
        /// Repeats the computation of GetXyzDataSeries3D but overwrites points by position instead
        /// of appending. Any change to the sweep, color or size logic in one method must also be
        /// made in the other, or updated points will differ from freshly built ones.
        /// </summary>
        private static void UpdateXyzDataSeries3D(XyzDataSeries3D<float> xyzDataSeries3D, List<int> currentIndicies, ParametricStudyModel dataModel, SeriesModel seriesModel)
        {
            int xIndex = seriesModel.XDataSourceIndex;
            int zIndex = seriesModel.ZDataSourceIndex;
            int yIndex = seriesModel.YDataSourceIndex;

            Color color;
            switch (seriesModel.ColorSource)
            {
                case SeriesModel.ColorSources.YDataSource:
                    color = dataModel.DependentColors[seriesModel.YDataSourceIndex].ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Custom:
                    color = seriesModel.ColorCustom.ToMediaColor();
                    break;
                case SeriesModel.ColorSources.Colormap:
                    color = Colormapping.GetNearestColormapColor(0.0f, seriesModel.Colormap);
                    break;
                default:
                    throw new System.NotImplementedException();
            }

            float cmapRange = seriesModel.ColormapMaxValue - seriesModel.ColormapMinValue;

            float bubbleMinSize = 1.0f;
            float bubbleMaxSize = 10.0f;
            float bubbleRange = bubbleMaxSize - bubbleMinSize;

            float valueMin = 1.0f;
            float valueMax = 10.0f;
            if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble3D)
            {
                valueMin = dataModel.ProcessedData.DependentMinimums[seriesModel.BubbleDataSourceIndex];
                valueMax = dataModel.ProcessedData.DependentMaximums[seriesModel.BubbleDataSourceIndex];
            }
            float valueRange = valueMax - valueMin;
            float bubbleSize = 1.0f;

            List<int> indexList = currentIndicies.ToList();
            var independentData = dataModel.RawData.IndependentData;
            int xCount = independentData[xIndex][0].Count;
            int zCount = independentData[zIndex][0].Count;
            // Counts 0 to xCount * zCount - 1 in the same X-outer, Z-inner order the builder
            // appended, so each update lands on the point built for that X and Z.
            int pointIndex = 0;
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xIndex] = xIndicie;
                    indexList[zIndex] = zIndicie;
                    float x = independentData[xIndex][0][xIndicie];
                    float z = independentData[zIndex][0][zIndicie];
                    var point = dataModel.GetDependentPoint(indexList);
                    float y = point[yIndex];
                    if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble3D)
                    {
                        bubbleSize = bubbleMinSize + bubbleRange * (point[seriesModel.BubbleDataSourceIndex] - valueMin) / valueRange;
                    }
                    if (seriesModel.ColorSource == SeriesModel.ColorSources.Colormap)
                    {
                        if (seriesModel.ColormapSourceIsIndependent)
                        {
                            int indepIndex = seriesModel.ColormapDataSourceIndex;
                            float colormapValue = independentData[indepIndex][0][indexList[indepIndex]];
                            color = Colormapping.GetNearestColormapColor((colormapValue - seriesModel.ColormapMinValue) / cmapRange, seriesModel.Colormap);
                        }
                        else
                        {
                            color = Colormapping.GetNearestColormapColor((point[seriesModel.ColormapDataSourceIndex] - seriesModel.ColormapMinValue) / cmapRange, seriesModel.Colormap);
                        }
                    }
                    xyzDataSeries3D.Update(pointIndex, x, y, z, new PointMetadata3D(color, bubbleSize, false, null));
                    pointIndex++;
                }
            }
        }

        /// <summary>
        /// Builds a surface grid of xCount by zCount Y values, with Y read from the dependent at
        /// yDataSourceIndex. Coloring for colormapped surfaces comes from the palette provider that
        /// Set3DPaletteProvider assigns.
        /// </summary>
        private static NonUniformGridDataSeries3D<float> GetNonUniformGridDataSeries3D(List<int> currentIndicies, ParametricStudyModel dataModel, int xDataSourceIndex, int yDataSourceIndex, int zDataSourceIndex, int colorDataSourceIndex)
        {
            List<int> indexList = currentIndicies.ToList();
            var indepData = dataModel.RawData.IndependentData;
            int xCount = indepData[xDataSourceIndex][0].Count;
            int zCount = indepData[zDataSourceIndex][0].Count;
            // The grid positions come from GetCellBordersForIndependent rather than the raw
            // independent values, so the surface need not be evenly spaced.
            float[] xMapping = dataModel.GetCellBordersForIndependent(xDataSourceIndex).ToArray();
            float[] zMapping = dataModel.GetCellBordersForIndependent(zDataSourceIndex).ToArray();
            // The mapping lambdas capture these arrays and turn a grid index into its X or Z
            // coordinate; they are only called with indices below xCount and zCount.
            NonUniformGridDataSeries3D<float> nonUniformGridDataSeries3D = new NonUniformGridDataSeries3D<float>(xCount, zCount, x => xMapping[x], z => zMapping[z]);
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xDataSourceIndex] = xIndicie;
                    indexList[zDataSourceIndex] = zIndicie;
                    List<float> point = dataModel.GetDependentPoint(indexList);
                    // The grid indexer takes the Z index first and the X index second.
                    nonUniformGridDataSeries3D[zIndicie, xIndicie] = point[yDataSourceIndex];
                }
            }
            return nonUniformGridDataSeries3D;
        }

        /// <summary>
        /// Overwrites the surface's Y values in place. The X and Z coordinate mappings captured
        /// when the grid was built are kept, so only the heights change, and the grid must still be
        /// xCount by zCount.
        /// </summary>
        private static void UpdateNonUniformGridDataSeries3D(NonUniformGridDataSeries3D<float> nonUniformGridDataSeries3D, List<int> currentIndicies, ParametricStudyModel dataModel, int xDataSourceIndex, int yDataSourceIndex, int zDataSourceIndex, int colorDataSourceIndex)
        {
            List<int> indexList = currentIndicies.ToList();
            var independentData = dataModel.RawData.IndependentData;
            int xCount = independentData[xDataSourceIndex][0].Count;
            int zCount = independentData[zDataSourceIndex][0].Count;
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xDataSourceIndex] = xIndicie;
                    indexList[zDataSourceIndex] = zIndicie;
                    List<float> point = dataModel.GetDependentPoint(indexList);
                    // Same Z-first cell order as the builder.
                    nonUniformGridDataSeries3D[zIndicie, xIndicie] = point[yDataSourceIndex];
                }
            }
        }

        /// <summary>
        /// Builds a waterfall with one slice per value of the X independent. Each slice holds
        /// zCount points, and each point's value is the dependent at yDataSourceIndex.
        /// </summary>
        private static WaterfallDataSeries3D<float> GetWaterfallDataSeries3D(List<int> currentIndicies, ParametricStudyModel dataModel, int xDataSourceIndex, int yDataSourceIndex, int zDataSourceIndex, int colorDataSourceIndex)
        {
            List<int> indexList = currentIndicies.ToList();
            var independentData = dataModel.RawData.IndependentData;
            int xCount = independentData[xDataSourceIndex][0].Count;
            int zCount = independentData[zDataSourceIndex][0].Count;
            float range;
            // The slice positions come from the X independent's values, even though the variable
            // is named zData.
            float[] zData = independentData[xDataSourceIndex][0].ToArray();
            // Sized by zCount points per slice, with one slice per entry of zData, which makes an
            // xCount by zCount grid that matches the [xIndicie, zIndicie] writes below.
            WaterfallDataSeries3D<float> waterfallDataSeries3D = new WaterfallDataSeries3D<float>(zCount, zData);
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xDataSourceIndex] = xIndicie;
                    indexList[zDataSourceIndex] = zIndicie;
                    List<float> point = dataModel.GetDependentPoint(indexList);
                    range = point[yDataSourceIndex];
                    // Unlike the surface grid, the waterfall indexer takes the slice (X) index
                    // first and the point (Z) index second.
                    waterfallDataSeries3D[xIndicie, zIndicie] = range;
                }
            }
            return waterfallDataSeries3D;
        }

        /// <summary>
        /// Overwrites waterfall values in place. The slice positions fixed at construction stay as
        /// they were, so the X and Z value counts must match those of the series being updated.
        /// </summary>
        private static void UpdateWaterfallDataSeries3D(WaterfallDataSeries3D<float> waterfallDataSeries3D, List<int> currentIndicies, ParametricStudyModel dataModel, int xDataSourceIndex, int yDataSourceIndex, int zDataSourceIndex, int colorDataSourceIndex)
        {
            List<int> indexList = currentIndicies.ToList();
            var independentData = dataModel.RawData.IndependentData;
            int xCount = independentData[xDataSourceIndex][0].Count;
            int zCount = independentData[zDataSourceIndex][0].Count;
            for (int xIndicie = 0; xIndicie < xCount; xIndicie++)
            {
                for (int zIndicie = 0; zIndicie < zCount; zIndicie++)
                {
                    indexList[xDataSourceIndex] = xIndicie;
                    indexList[zDataSourceIndex] = zIndicie;
                    List<float> point = dataModel.GetDependentPoint(indexList);
                    // Same [slice, point] order as GetWaterfallDataSeries3D.
                    waterfallDataSeries3D[xIndicie, zIndicie] = point[yDataSourceIndex];
                }
            }
        }
    }
}
