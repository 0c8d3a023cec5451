/*
 * Builds and styles SciChart 2D renderable-series view models from a SeriesModel and the
 * ParametricStudyModel's data. CreateViewModel picks the view-model class for the series type;
 * each Set* method then fills in one aspect (color, stroke, markers, axes, palette, stacking,
 * type-specific styling, name or data), and UpdateDataSeries rewrites values in place on a series
 * already built by SetDataSeries. Data is gathered by holding every independent variable at the
 * caller's selected indices and sweeping one (X) or two (X and Z) of them through
 * GetDependentPoint. Methods taking BaseSciChartElementViewModel cast it, so each needs a view
 * model created for the same series type. A separate band view model shows per-X dependent
 * minimums and maximums.
 */
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Model.DataSeries;
using SciChart.Charting.Model.DataSeries.Heatmap2DArrayDataSeries;
using SciChart.Charting.Visuals;
using SciChart.Charting.Visuals.PointMarkers;
using SciChart.Charting.Visuals.RenderableSeries;
using Viewer.Generic.SciChartWrapper;
using System.Windows;
using System.Windows.Media;
using ParametricDataDotNetStandard.Model;

namespace Viewer.Generic.ChartLibrary;

/// <summary>
/// Provides helper methods for creating series
/// </summary>
internal static class Series2DLibrary
{
    /// <summary>
    /// Creates the appropriate view model based on the series type
    /// </summary>
    /// <param name="seriesModel">Model from which to pull series data</param>
    /// <returns>Series type-specific view model</returns>
    internal static IRenderableSeriesViewModel CreateViewModel(SeriesModel seriesModel)
    {
        // Only the six 2D types map to a view model; the 3D types fall to the default arm and
        // throw. The class chosen here fixes the casts made later in SetColor, SetStackedGroupId,
        // SetBubbleStyling and the data methods, so if SeriesType changes the view model must be
        // recreated.
        return seriesModel.SeriesType switch
        {
            SeriesModel.SeriesTypes.Line => new LineRenderableSeriesViewModel(),
            SeriesModel.SeriesTypes.Area => new StackedMountainRenderableSeriesViewModel(),
            SeriesModel.SeriesTypes.Column => new StackedColumnRenderableSeriesViewModel(),
            SeriesModel.SeriesTypes.Bubble => new BubbleRenderableSeriesViewModel(),
            SeriesModel.SeriesTypes.Contour => new UniformContourRenderableSeriesViewModel(),
            SeriesModel.SeriesTypes.Heatmap => new NonUniformHeatmapRenderableSeriesViewModel(),
            _ => throw new InvalidOperationException(),
        };
    }

    /// <summary>
    /// Sets the color of a given model
    /// </summary>
    /// <param name="dataModel">Data model from which to pull styling data</param>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    /// <param name="overrideColor">Color to override the color with; this is here because SciChart likes to break if the selected color and unselected color are the same</param>
    internal static void SetColor(
        ParametricStudyModel dataModel,
        SeriesModel seriesModel,
        BaseSciChartElementViewModel baseViewModel,
        Color? overrideColor = null)
    {
        // Throws InvalidCastException if the element is not a renderable series view model; the
        // same cast opens every method below that takes a BaseSciChartElementViewModel.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        // YDataSource reuses the color assigned to the plotted dependent variable, so
        // DependentColors must have an entry at YDataSourceIndex. Colormap gives one base color
        // taken at position 0 of the colormap.
        var color =
            seriesModel.ColorSource switch
            {
                SeriesModel.ColorSources.YDataSource => ColorHelper.ToMediaColor(dataModel.DependentColors[seriesModel.YDataSourceIndex]),
                SeriesModel.ColorSources.Custom => ColorHelper.ToMediaColor(seriesModel.ColorCustom),
                SeriesModel.ColorSources.Colormap => Colormapping.GetNearestColormapColor(0, seriesModel.Colormap),
                _ => throw new NotImplementedException(),
            };
        // The override replaces the computed color for the stroke and for any existing point
        // marker only; the column, area and bubble fills below still come from ColorCustom.
        if (overrideColor is not null)
        {
            color = overrideColor.Value;
        }
        // Stroke is set on every series type; the branches below add the fill or bubble color that
        // only some types carry.
        renderableSeriesModel.Stroke = color;
        // The cast succeeds only because CreateViewModel returned a
        // StackedColumnRenderableSeriesViewModel for Column; the same pairing holds for the Area
        // and Bubble branches.
        if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Column)
        {
            var columnRenderableSeriesModel = (StackedColumnRenderableSeriesViewModel)renderableSeriesModel;
            // Half opacity lets overlapping columns and the grid show through the fill while the
            // stroke keeps the full color.
            columnRenderableSeriesModel.Fill = new SolidColorBrush
            {
                Color = ColorHelper.ToMediaColor(seriesModel.ColorCustom),
                Opacity = 0.5,
            };
        }
        else if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Area)
        {
            var mountainRenderableSeriesModel = (StackedMountainRenderableSeriesViewModel)renderableSeriesModel;
            mountainRenderableSeriesModel.Fill = new SolidColorBrush
            {
                Color = ColorHelper.ToMediaColor(seriesModel.ColorCustom),
                Opacity = 0.5,
            };
        }
        else if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble)
        {
            var bubbleRenderableSeriesModel = (BubbleRenderableSeriesViewModel)renderableSeriesModel;
            bubbleRenderableSeriesModel.BubbleColor = ColorHelper.ToMediaColor(seriesModel.ColorCustom);
        }
        // A marker is recolored here only if SetMarker already created one. If SetMarker runs
        // after a SetColor call with an override, it rebuilds the marker with the non-override
        // color, so call SetColor last when an override is wanted.
        if (renderableSeriesModel is LineRenderableSeriesViewModel lineRenderableSeriesModel)
        {
            if (lineRenderableSeriesModel.PointMarker != null)
            {
                lineRenderableSeriesModel.PointMarker.Stroke = color;
                lineRenderableSeriesModel.PointMarker.Fill = color;
            }
        }
    }

    /// <summary>
    /// Sets the stroke thickness of a given model
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetStrokeThickness(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // Hiding the line is done by a zero thickness, not by removing the series, so markers on a
        // line series stay visible when LineShow is false.
        var renderableSeriesModel = (IRenderableSeriesViewModel) baseViewModel;

        // For example LineShow = false with LineWidth = 3 gives StrokeThickness 0; LineShow = true
        // gives 3.
        renderableSeriesModel.StrokeThickness = seriesModel.LineShow ? seriesModel.LineWidth : 0;
    }

    /// <summary>
    /// Sets the marker of a given model
    /// </summary>
    /// <param name="dataModel">Data model from which to retrive variable color data</param>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetMarker(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // The color is worked out the same way as the non-override case of SetColor, so markers
        // start in the series' base color.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        var color =
            seriesModel.ColorSource switch
            {
                SeriesModel.ColorSources.YDataSource => ColorHelper.ToMediaColor(dataModel.DependentColors[seriesModel.YDataSourceIndex]),
                SeriesModel.ColorSources.Custom => ColorHelper.ToMediaColor(seriesModel.ColorCustom),
                SeriesModel.ColorSources.Colormap => Colormapping.GetNearestColormapColor(0f, seriesModel.Colormap),
                _ => throw new NotImplementedException(),
            };
        // Only line series carry point markers here; for any other type this method changes
        // nothing.
        if (renderableSeriesModel is LineRenderableSeriesViewModel lineRenderableSeriesModel)
        {
            if (seriesModel.MarkerShow)
            {
                // A new marker instance is created on every call, so earlier width, height or
                // color settings are not carried over; the unknown-type arm throws before anything
                // is assigned.
                lineRenderableSeriesModel.PointMarker = seriesModel.MarkerType switch
                {
                    SeriesModel.MarkerTypes.Circle => new EllipsePointMarker(),
                    SeriesModel.MarkerTypes.Square => new SquarePointMarker(),
                    SeriesModel.MarkerTypes.Triangle => new TrianglePointMarker(),
                    SeriesModel.MarkerTypes.Cross => new CrossPointMarker(),
                    SeriesModel.MarkerTypes.InvertedTriangle => new InvertedTrianglePointMarker(),
                    SeriesModel.MarkerTypes.X => new XPointMarker(),
                    _ => throw new NotImplementedException(),
                };
                // Width and height both take MarkerSize, so every marker shape is drawn within a
                // square of that size.
                lineRenderableSeriesModel.PointMarker.Width = seriesModel.MarkerSize;
                lineRenderableSeriesModel.PointMarker.Height = seriesModel.MarkerSize;
                lineRenderableSeriesModel.PointMarker.Stroke = color;
                lineRenderableSeriesModel.PointMarker.Fill = color;
            }
            else
            {
                // Clearing the marker both hides it and makes SetColor skip marker recoloring.
                lineRenderableSeriesModel.PointMarker = null;
            }
        }
    }

    /// <summary>
    /// Set the X and Y axis IDs of a given mode
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetAxisIds(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // The IDs are the axis keys as strings, so they must match the IDs under which the chart's
        // axes were registered.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        renderableSeriesModel.XAxisId = seriesModel.XAxisKey.ToString();
        // On XZ-type charts the vertical axis is the Z axis, so the series is bound to ZAxisKey as
        // its Y axis; other chart types use YAxisKey.
        if (SeriesModel.SeriesTypeInfos[seriesModel.SeriesType].ChartType == ChartModel.ChartTypes.XZ)
        {
            renderableSeriesModel.YAxisId = seriesModel.ZAxisKey.ToString();
        }
        else
        {
            renderableSeriesModel.YAxisId = seriesModel.YAxisKey.ToString();
        }
    }

    /// <summary>
    /// Sets the palette provider for a given model (for variable color series)
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetPaletteProvider(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        // The palette is built with the colormap range on every call but assigned only in the
        // Colormap case.
        var paletteProvider = new SciChartWrapperColorPalette(
            seriesModel.Colormap,
            seriesModel.ColormapMinValue,
            seriesModel.ColormapMaxValue);
        // Assigning null for other color sources removes a palette left over from an earlier
        // Colormap setting, so the flat Stroke color from SetColor applies again.
        renderableSeriesModel.PaletteProvider = seriesModel.ColorSource == SeriesModel.ColorSources.Colormap
            ? paletteProvider
            : null;
    }

    /// <summary>
    /// Sets the stacked group ID of a given model
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    /// <param name="projectionIndex">Index of the projection (only used for 3D projections)</param>
    internal static void SetStackedGroupId(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel, int projectionIndex = -1)
    {
        // Only column and area series have a stacked group; for the other types this method does
        // nothing.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        // StackingGroup 0 gives the series a group of its own: SeriesKey 3 with the default
        // projectionIndex -1 gives "3" + "-1" = "3-1", which no other series shares, so nothing
        // stacks on it. A nonzero group such as 2 gives "2", and all series with group 2 stack
        // together.
        if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Column)
        {
            ((StackedColumnRenderableSeriesViewModel)renderableSeriesModel).StackedGroupId = seriesModel.StackingGroup == 0 ? seriesModel.SeriesKey.ToString() + projectionIndex.ToString() : seriesModel.StackingGroup.ToString();
        }
        else if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Area)
        {
            ((StackedMountainRenderableSeriesViewModel)renderableSeriesModel).StackedGroupId = seriesModel.StackingGroup == 0 ? seriesModel.SeriesKey.ToString() + projectionIndex.ToString() : seriesModel.StackingGroup.ToString();
        }
    }

    /// <summary>
    /// Sets various styling for bubble series
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetBubbleStyling(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // Non-bubble series leave this method unchanged, so it can be called for every series
        // type.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Bubble)
        {
            var bubbleRenderableSeriesModel = (BubbleRenderableSeriesViewModel)renderableSeriesModel;
            // With AutoZRange on, the bubble size range follows the Z (size) values in the data
            // rather than a fixed range.
            bubbleRenderableSeriesModel.AutoZRange = seriesModel.BubbleAutoRange;
            bubbleRenderableSeriesModel.AntiAliasing = true;
            // The scale factor and the pixel cap are converted to double because the SciChart
            // properties are doubles.
            bubbleRenderableSeriesModel.ZScaleFactor = (double)seriesModel.BubbleScaleFactor;
            ((BubbleRenderableSeriesViewModel)renderableSeriesModel).MaxBubbleSizeInPixels = (double)seriesModel.BubbleMaxPixelSize;
        }
    }

    /// <summary>
    /// Sets various styling for heatmap and contour series
    /// </summary>
    /// <param name="dataModel">Data model from which to pull data</param>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetHeatmapOrContourStyling(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // The palette is built for any series type but assigned only to heatmap and contour view
        // models.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        // The range covers only the plotted dependent variable (a one-element collection) and is
        // taken over the whole data set, so colors stay fixed while the selected point changes.
        var (min, max) = dataModel.GetOverallDependentRange([seriesModel.YDataSourceIndex]);
        // Minimum and Maximum map the ends of the colormap gradient to that data range, so values
        // outside it take the end colors.
        var palette = new HeatmapColorPalette
        {
            Maximum = max,
            Minimum = min,
            GradientStops = Colormapping.GetGradientFromColormap(seriesModel.Colormap)
        };
        if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Heatmap)
        {
            var heatmapRenderableSeriesModel = (NonUniformHeatmapRenderableSeriesViewModel)renderableSeriesModel;
            heatmapRenderableSeriesModel.ColorMap = palette;
            heatmapRenderableSeriesModel.AntiAliasing = true;
        }
        else if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Contour)
        {
            var contourSeriesModel = (UniformContourRenderableSeriesViewModel)renderableSeriesModel;
            contourSeriesModel.ColorMap = palette;
        }
    }

    /// <summary>
    /// Sets contour-specific styling
    /// </summary>
    /// <param name="dataModel">Data model from which to pull styling data</param>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetContourStyling(ParametricStudyModel dataModel, SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // Only contour series are changed; call after SetHeatmapOrContourStyling, which sets the
        // contour's color map.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        if (seriesModel.SeriesType == SeriesModel.SeriesTypes.Contour)
        {
            var contourModel = (UniformContourRenderableSeriesViewModel)renderableSeriesModel;
            contourModel.AntiAliasing = true;
            // Z limits come from the processed per-variable minimums and maximums of the dependent
            // variable at YDataSourceIndex.
            contourModel.DrawingMode = DrawingMode.DigitalLine;
            contourModel.ZMin = dataModel.ProcessedData.DependentMinimums[seriesModel.YDataSourceIndex];
            contourModel.ZMax = dataModel.ProcessedData.DependentMaximums[seriesModel.YDataSourceIndex];
            // This step is a fraction of the range, so the number of levels does not depend on
            // the data units.
            var zRange = contourModel.ZMax - contourModel.ZMin;
            // For example ZMin 10 and ZMax 30 give a range of 20 and a step of 1, so 20 levels; a
            // flat field with ZMin equal to ZMax falls back to 0.05 so the step is never zero.
            contourModel.ZStep = zRange > 0 ? zRange * 0.05 : 0.05;
            // Major contour lines are drawn in the custom color at thickness 2, whatever color
            // source the series uses.
            contourModel.MajorLineStyle = new Style
            {
                Setters =
                {
                    new Setter(BaseRenderableSeries.StrokeProperty, ColorHelper.ToMediaColor(seriesModel.ColorCustom)),
                    new Setter(BaseRenderableSeries.StrokeThicknessProperty, 2)
                }
            };
        }
    }

    /// <summary>
    /// Sets the name of a given model from a <see cref="SeriesModel"/>
    /// </summary>
    /// <param name="seriesModel">Model from which to extract the name</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetName(SeriesModel seriesModel, BaseSciChartElementViewModel baseViewModel)
    {
        // DataSeries must already be assigned by SetDataSeries; otherwise reading it here gives
        // null and the property access throws.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        renderableSeriesModel.DataSeries.SeriesName = seriesModel.Title;
    }

    /// <summary>
    /// Sets the name of a given model from an actual string
    /// </summary>
    /// <param name="name">Name to set</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetName(string name, BaseSciChartElementViewModel baseViewModel)
    {
        // Same precondition as the other overload: the data series must exist before a name can be
        // set on it.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        renderableSeriesModel.DataSeries.SeriesName = name;
    }

    /// <summary>
    /// Updates a given model's data series
    /// </summary>
    /// <param name="targetSeriesKeyPrimary">Currently selected key</param>
    /// <param name="localIndicies">List of indicies representing the currently selected point to show</param>
    /// <param name="chartModel">Model from which to pull data and styling</param>
    /// <param name="dataModel">Data model from which to pull data and styling</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void SetDataSeries(
        int targetSeriesKeyPrimary,
        List<int> localIndicies,
        ChartModel chartModel,
        ParametricStudyModel dataModel,
        BaseSciChartElementViewModel baseViewModel)
    {
        // The cast runs before the null check, so a wrong element type throws even when there are
        // no indices.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        // A null index list means no point is selected; the existing data series is left as it is.
        if (localIndicies is null)
        {
            return;
        }
        // The key indexes chartModel.Series, so it must be a key present in that collection.
        var seriesModel = chartModel.Series[targetSeriesKeyPrimary];
        // Every call builds a new data series and replaces the old one; UpdateDataSeries is the
        // path that keeps the existing object.
        renderableSeriesModel.DataSeries = seriesModel.SeriesType switch
        {
            SeriesModel.SeriesTypes.Line or SeriesModel.SeriesTypes.Area or SeriesModel.SeriesTypes.Column
            => GetXyDataSeries(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ColormapDataSourceIndex, seriesModel.ColormapSourceIsIndependent),
            SeriesModel.SeriesTypes.Bubble
            => GetXyzDataSeries(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.BubbleDataSourceIndex, seriesModel.ColormapDataSourceIndex, seriesModel.ColormapSourceIsIndependent),
            SeriesModel.SeriesTypes.Contour
            => GetUniformHeatmapDataSeries(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex),
            SeriesModel.SeriesTypes.Heatmap
            => GetNonUniformHeatmapDataSeries(localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex),
            SeriesModel.SeriesTypes.Scatter3D => throw new InvalidOperationException(),
            SeriesModel.SeriesTypes.Column3D => throw new InvalidOperationException(),
            SeriesModel.SeriesTypes.Waterfall3D => throw new InvalidOperationException(),
            SeriesModel.SeriesTypes.Surface3D => throw new InvalidOperationException(),
            SeriesModel.SeriesTypes.Bubble3D => throw new InvalidOperationException(),
            _ => throw new NotImplementedException(),
        };
    }

    /// <summary>
    /// Updates a given model's data series
    /// </summary>
    /// <param name="targetSeriesKeyPrimary">Currently selected key</param>
    /// <param name="localIndicies">List of indicies representing the currently selected point to show</param>
    /// <param name="chartModel">Model from which to pull data and styling</param>
    /// <param name="dataModel">Data model from which to pull data and styling</param>
    /// <param name="baseViewModel">Object to manipulate</param>
    internal static void UpdateDataSeries(
        int targetSeriesKeyPrimary,
        List<int> localIndicies,
        ChartModel chartModel,
        ParametricStudyModel dataModel,
        BaseSciChartElementViewModel baseViewModel)
    {
        // Unlike SetDataSeries this keeps the existing data series object and overwrites its
        // values by index, so the series must have been built by SetDataSeries for the same type
        // and the same point counts.
        var renderableSeriesModel = (IRenderableSeriesViewModel)baseViewModel;
        if (localIndicies is null)
        {
            return;
        }
        // The selected indices change which slice of the data is read; X and Z coordinates stay
        // those set at construction.
        var seriesModel = chartModel.Series[targetSeriesKeyPrimary];
        switch (seriesModel.SeriesType)
        {
            // Update manually
            case SeriesModel.SeriesTypes.Line:
            case SeriesModel.SeriesTypes.Area:
            case SeriesModel.SeriesTypes.Column:
                // Each cast assumes DataSeries still has the concrete type SetDataSeries created
                // for this series type; if the type changed, the cast throws.
                UpdateXyDataSeries((XyDataSeries<float>)renderableSeriesModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ColormapDataSourceIndex, seriesModel.ColormapSourceIsIndependent);
                break;
            case SeriesModel.SeriesTypes.Bubble:
                UpdateXyzDataSeries((XyzDataSeries<float, float, float>)renderableSeriesModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.BubbleDataSourceIndex, seriesModel.ColormapDataSourceIndex, seriesModel.ColormapSourceIsIndependent);
                break;
            case SeriesModel.SeriesTypes.Contour:
                UpdateUniformHeatmapDataSeries((UniformHeatmapDataSeries<float, float, float>)renderableSeriesModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex);
                break;
            case SeriesModel.SeriesTypes.Heatmap:
                UpdateNonUniformHeatmapDataSeries((NonUniformHeatmapDataSeries<float>)renderableSeriesModel.DataSeries, localIndicies, dataModel, seriesModel.XDataSourceIndex, seriesModel.YDataSourceIndex, seriesModel.ZDataSourceIndex);
                break;
            // 3D series types are not drawn by this 2D helper, so they are rejected as invalid
            // rather than unimplemented.
            case SeriesModel.SeriesTypes.Scatter3D:
            case SeriesModel.SeriesTypes.Column3D:
            case SeriesModel.SeriesTypes.Waterfall3D:
            case SeriesModel.SeriesTypes.Surface3D:
            case SeriesModel.SeriesTypes.Bubble3D:
                throw new InvalidOperationException();
            default: throw new NotImplementedException();
        }
    }

    /// <summary>
    /// Holds every independent variable at the selected indices and sweeps only the X variable,
    /// giving one line through the data at the selected point.
    /// </summary>
    private static XyDataSeries<float> GetXyDataSeries(
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int colorDataSourceIndex,
        bool colorIndependent)
    {
        // The index list is copied so overwriting the X slot does not change the caller's
        // selection.
        var localIndicies = currentIndicies.ToList();
        // IndependentData[i][0] holds the coordinate values of independent variable i; its Count
        // is the number of points along that variable.
        var rawData = dataModel.RawData.IndependentData;
        var nX = rawData[xDataSourceIndex][0].Count;
        var dataSeries = new XyDataSeries<float>();
        var data = new List<Tuple<float, float, float>>();
        for (var ix = 0; ix < nX; ix++)
        {
            // Only the X slot changes per step; the others keep the selected indices, so
            // GetDependentPoint returns the dependent values along that line.
            localIndicies[xDataSourceIndex] = ix;
            var xCoord = rawData[xDataSourceIndex][0][ix];
            var dependentData = dataModel.GetDependentPoint(localIndicies);
            var yCoord = dependentData[yDataSourceIndex];
            float colorValue;
            // An independent color source reads the value of that independent variable at its held
            // index; if it is the X variable itself, the color follows X because its slot was just
            // set to ix.
            if (colorIndependent) colorValue = rawData[colorDataSourceIndex][0][localIndicies[colorDataSourceIndex]];
            else colorValue = dependentData[colorDataSourceIndex];
            // X, Y and color are kept together in one tuple so the sort below reorders them as a
            // unit.
            data.Add(new Tuple<float, float, float>(xCoord, yCoord, colorValue));
        }
        data.Sort((a, b) => a.Item1.CompareTo(b.Item1)); // Needed because this supports non-monotonic X data
        for (var ix = 0; ix < data.Count; ix++)
        {
            // The color value travels with each point as metadata, where a palette provider can
            // read it per point.
            dataSeries.Append(data[ix].Item1, data[ix].Item2, new SciChartWrapperPointMetadata(data[ix].Item3));
        }
        return dataSeries;
    }

    /// <summary>
    /// Rebuilds the same sorted X, Y and color triples as GetXyDataSeries, then writes them by
    /// index; X values are not rewritten, so the series must hold the same sorted X as when it was
    /// built.
    /// </summary>
    private static void UpdateXyDataSeries(
        XyDataSeries<float> xyDataSeries,
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int colorDataSourceIndex,
        bool colorIndependent)
    {
        // Copied for the same reason as in GetXyDataSeries: the caller's selection must not
        // change.
        var localIndicies = currentIndicies.ToList();
        var rawData = dataModel.RawData.IndependentData;
        var nX = rawData[xDataSourceIndex][0].Count;
        var data = new List<Tuple<float, float, float>>();
        for (var ix = 0; ix < nX; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            var xCoord = rawData[xDataSourceIndex][0][ix];
            var dependentData = dataModel.GetDependentPoint(localIndicies);
            var yCoord = dependentData[yDataSourceIndex];
            float colorValue;
            if (colorIndependent) colorValue = rawData[colorDataSourceIndex][0][localIndicies[colorDataSourceIndex]];
            else colorValue = dependentData[colorDataSourceIndex];
            data.Add(new Tuple<float, float, float>(xCoord, yCoord, colorValue));
            // These writes use the unsorted order; the sorted pass below writes every index again
            // afterwards.
            xyDataSeries.Update(ix, yCoord, new SciChartWrapperPointMetadata(colorValue));
        }
        data.Sort((a, b) => a.Item1.CompareTo(b.Item1)); // Needed because this supports non-monotonic X data
        for (var ix = 0; ix < data.Count; ix++)
        {
            // After this pass index i holds the Y and color of the i-th smallest X, matching the X
            // order that Append used at construction.
            xyDataSeries.Update(ix, data[ix].Item2, new SciChartWrapperPointMetadata(data[ix].Item3));
        }
    }

    /// <summary>
    /// Works like GetXyDataSeries but adds a third value per point, read from the dependent
    /// variable at sizeDataSourceIndex, which becomes the bubble size.
    /// </summary>
    private static XyzDataSeries<float, float, float> GetXyzDataSeries(
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int sizeDataSourceIndex,
        int colorDataSourceIndex,
        bool colorIndependent)
    {
        var localIndicies = currentIndicies.ToList();
        var rawData = dataModel.RawData.IndependentData;
        var dataSeries = new XyzDataSeries<float, float, float>();
        var data = new List<Tuple<float, float, float, float>>();
        // The loop bound reads the X variable's point count on every pass; the count is the same
        // as nX in the XY version.
        for (var ix = 0; ix < rawData[xDataSourceIndex][0].Count; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            var xCoord = rawData[xDataSourceIndex][0][ix];
            var dependentData = dataModel.GetDependentPoint(localIndicies);
            var yCoord = dependentData[yDataSourceIndex];
            // Size always comes from a dependent variable; only the color can come from an
            // independent one.
            var sizeValue = dependentData[sizeDataSourceIndex];
            float colorValue;
            if (colorIndependent) colorValue = rawData[colorDataSourceIndex][0][localIndicies[colorDataSourceIndex]];
            else colorValue = dependentData[colorDataSourceIndex];
            data.Add(new Tuple<float, float, float, float>(xCoord, yCoord, sizeValue, colorValue));
        }
        data.Sort((a, b) => a.Item1.CompareTo(b.Item1)); // Needed because this supports non-monotonic X data
        for (var ix = 0; ix < data.Count; ix++)
        {
            // Append takes X, Y, size and metadata, so the bubble's Z is the size value and the
            // color rides in the metadata.
            dataSeries.Append(data[ix].Item1, data[ix].Item2, data[ix].Item3, new SciChartWrapperPointMetadata(data[ix].Item4));
        }
        return dataSeries;
    }

    /// <summary>
    /// Refreshes a bubble series by index with Y, size and color for the current selection; X
    /// values stay as built.
    /// </summary>
    private static void UpdateXyzDataSeries(
        XyzDataSeries<float, float, float> xyzDataSeries,
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int sizeDataSourceIndex,
        int colorDataSourceIndex,
        bool colorIndependent)
    {
        // Copied so the caller's index list is not changed by the sweep.
        var localIndicies = currentIndicies.ToList();
        var rawData = dataModel.RawData.IndependentData;
        var data = new List<Tuple<float, float, float, float>>();
        for (var ix = 0; ix < rawData[xDataSourceIndex][0].Count; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            var dependentData = dataModel.GetDependentPoint(localIndicies);
            var xCoord = rawData[xDataSourceIndex][0][ix];
            var yCoord = dependentData[yDataSourceIndex];
            var sizeValue = dependentData[sizeDataSourceIndex];
            var colorValue = dependentData[colorDataSourceIndex];
            // This assignment decides the color value; the dependent read on the line above is
            // overwritten in both branches.
            if (colorIndependent) colorValue = rawData[colorDataSourceIndex][0][localIndicies[colorDataSourceIndex]];
            else colorValue = dependentData[colorDataSourceIndex];
            data.Add(new Tuple<float, float, float, float>(xCoord, yCoord, sizeValue, colorValue));
        }
        data.Sort((a, b) => a.Item1.CompareTo(b.Item1)); // Needed because this supports non-monotonic X data
        for (var ix = 0; ix < data.Count; ix++)
        {
            // Sorted order matches the X order used by GetXyzDataSeries, so index i still pairs
            // with the same X.
            xyzDataSeries.Update(ix, data[ix].Item2, data[ix].Item3, new SciChartWrapperPointMetadata(data[ix].Item4));
        }
    }

    /// <summary>
    /// Sweeps the X and Z independent variables together, with all others held at the selected
    /// indices, to fill a grid of one dependent variable on an evenly spaced grid.
    /// </summary>
    private static UniformHeatmapDataSeries<float, float, float> GetUniformHeatmapDataSeries(
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int zDataSourceIndex)
    {
        var localIndicies = currentIndicies.ToList();
        var rawData = dataModel.RawData.IndependentData;
        var nX = rawData[xDataSourceIndex][0].Count;
        var nZ = rawData[zDataSourceIndex][0].Count;
        // The array is [row, column] = [Z, X], so Z runs along the vertical axis of the heatmap.
        var heatmapData = new float[nZ, nX];
        for (var ix = 0; ix < nX; ix++)
        {
            // Both slots are set inside the inner loop, so every grid cell reads the dependent
            // value at its own X and Z index.
            for (var iz = 0; iz < nZ; iz++)
            {
                localIndicies[xDataSourceIndex] = ix;
                localIndicies[zDataSourceIndex] = iz;
                var dependentData = dataModel.GetDependentPoint(localIndicies);
                heatmapData[iz, ix] = dependentData[yDataSourceIndex];
            }
        }
        // Only the first and last coordinates are used, so the grid is taken as evenly spaced
        // between them.
        var x0 = rawData[xDataSourceIndex][0][0];
        var z0 = rawData[zDataSourceIndex][0][0];
        var x1 = rawData[xDataSourceIndex][0][^1];
        var z1 = rawData[zDataSourceIndex][0][^1];
        // For example X values 0, 1, 2, 3 give nX = 4 and dx = (3 - 0) / 3 = 1.
        var dx = (x1 - x0) / (nX - 1);
        var dz = (z1 - z0) / (nZ - 1);
        // The start is shifted back by half a step so each cell is centered on its sample: with x0
        // = 0 and dx = 1 the first cell spans -0.5 to 0.5.
        return new UniformHeatmapDataSeries<float, float, float>(
            heatmapData,
            x0 - (dx / 2),
            dx,
            z0 - (dz / 2),
            dz);
    }

    /// <summary>
    /// Writes new cell values into the existing grid; start and step stay as built, so the X and Z
    /// point counts must not have changed.
    /// </summary>
    private static void UpdateUniformHeatmapDataSeries(
        UniformHeatmapDataSeries<float, float, float> uniformHeatmapDataSeries,
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int zDataSourceIndex)
    {
        // Copied so overwriting the X and Z slots leaves the caller's selection untouched.
        var localIndicies = currentIndicies.ToList();
        for (var ix = 0; ix < dataModel.RawData.IndependentData[xDataSourceIndex][0].Count; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            for (var iz = 0; iz < dataModel.RawData.IndependentData[zDataSourceIndex][0].Count; iz++)
            {
                localIndicies[zDataSourceIndex] = iz;
                var dependentData = dataModel.GetDependentPoint(localIndicies);
                // UpdateZValue takes row (Z) then column (X), matching the [nZ, nX] layout used at
                // construction.
                uniformHeatmapDataSeries.UpdateZValue(iz, ix, dependentData[yDataSourceIndex]);
            }
        }
    }

    /// <summary>
    /// Same grid fill as GetUniformHeatmapDataSeries, but cell edges come from the data model, so
    /// unevenly spaced X or Z values keep their true positions.
    /// </summary>
    private static NonUniformHeatmapDataSeries<float> GetNonUniformHeatmapDataSeries(
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int zDataSourceIndex)
    {
        var localIndicies = currentIndicies.ToList();
        var rawData = dataModel.RawData.IndependentData;
        var nX = rawData[xDataSourceIndex][0].Count;
        var nZ = rawData[zDataSourceIndex][0].Count;
        // Rows are Z and columns are X, as in the uniform version.
        var heatmapData = new float[nZ, nX];
        for (var ix = 0; ix < nX; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            for (var iz = 0; iz < nZ; iz++)
            {
                localIndicies[zDataSourceIndex] = iz;
                var dependentData = dataModel.GetDependentPoint(localIndicies);
                heatmapData[iz, ix] = dependentData[yDataSourceIndex];
            }
        }
        // The border arrays are copied once here and captured by the lambdas below, so later
        // changes in the model do not move the cells of this series.
        var xMap = dataModel.GetCellBordersForIndependent(xDataSourceIndex).ToArray();
        var zMap = dataModel.GetCellBordersForIndependent(zDataSourceIndex).ToArray();
        // The two mapping functions turn a cell border index into its coordinate on the X or Z
        // axis.
        return new NonUniformHeatmapDataSeries<float>(heatmapData, x => xMap[x], z => zMap[z]);
    }

    /// <summary>
    /// Writes new cell values in place; the captured border maps are kept, so the grid size must
    /// match the one built.
    /// </summary>
    private static void UpdateNonUniformHeatmapDataSeries(
        NonUniformHeatmapDataSeries<float> nonUniformHeatmapDataSeries,
        List<int> currentIndicies,
        ParametricStudyModel dataModel,
        int xDataSourceIndex,
        int yDataSourceIndex,
        int zDataSourceIndex)
    {
        var localIndicies = currentIndicies.ToList();
        for (var ix = 0; ix < dataModel.RawData.IndependentData[xDataSourceIndex][0].Count; ix++)
        {
            localIndicies[xDataSourceIndex] = ix;
            for (var iz = 0; iz < dataModel.RawData.IndependentData[zDataSourceIndex][0].Count; iz++)
            {
                localIndicies[zDataSourceIndex] = iz;
                var dependentData = dataModel.GetDependentPoint(localIndicies);
                // Row (Z) first, then column (X), as in the grid built by
                // GetNonUniformHeatmapDataSeries.
                nonUniformHeatmapDataSeries.UpdateZValue(iz, ix, dependentData[yDataSourceIndex]);
            }
        }
    }

    /// <summary>
    /// Sets the X and Y axis IDs of a given mode
    /// </summary>
    /// <param name="seriesModel">Model from which to pull styling data</param>
    /// <param name="viewModel">Object to manipulate</param>
    internal static void SetMaxMinBandAxisIds(SeriesModel seriesModel, BandRenderableSeriesViewModel viewModel)
    {
        // Binds the band to the same X and Y axes as its series, using YAxisKey without the XZ
        // case that SetAxisIds handles.
        viewModel.XAxisId = seriesModel.XAxisKey.ToString();
        viewModel.YAxisId = seriesModel.YAxisKey.ToString();
    }

    /// <summary>
    /// Visibility follows ShowMaxMinBand on the series model; the band keeps its data while hidden.
    /// </summary>
    internal static void SetMaxMinBandVisibility(SeriesModel seriesModel, BandRenderableSeriesViewModel viewModel)
    {
        viewModel.IsVisible = seriesModel.ShowMaxMinBand;
    }

    /// <summary>
    /// Fill and FillY1 get the same color, so the band looks the same whether the maximum or the
    /// minimum line is on top.
    /// </summary>
    internal static void SetMaxMinBandColor(SeriesModel seriesModel, BandRenderableSeriesViewModel viewModel)
    {
        viewModel.Fill = ColorHelper.ToMediaColor(seriesModel.ColorCustom);
        viewModel.FillY1 = ColorHelper.ToMediaColor(seriesModel.ColorCustom);
    }

    /// <summary>
    /// A zero stroke draws the band as a filled area with no outline along the max and min lines.
    /// </summary>
    internal static void SetMaxMinBandStroke(BandRenderableSeriesViewModel viewModel)
    {
        viewModel.StrokeThickness = 0;
    }

    /// <summary>
    /// Builds one band point per X value: Y is the largest and Y1 the smallest value of the
    /// dependent variable found at that X index, over all values of the other independent
    /// variables.
    /// </summary>
    private static XyyDataSeries<float> GetXyyDataSeries(ParametricStudyModel dataModel, SeriesModel seriesModel)
    {
        var dataSeries = new XyyDataSeries<float>();
        for (var ix = 0; ix < dataModel.RawData.IndependentData[seriesModel.XDataSourceIndex][0].Count; ix++)
        {
            var xCoord = dataModel.RawData.IndependentData[seriesModel.XDataSourceIndex][0][ix];
            // The processed extremes are indexed [dependent variable][independent variable][point
            // index along it].
            var yMax = dataModel.ProcessedData.DependentMaximumsPerIndependentPoint[seriesModel.YDataSourceIndex][seriesModel.XDataSourceIndex][ix];
            var yMin = dataModel.ProcessedData.DependentMinimumsPerIndependentPoint[seriesModel.YDataSourceIndex][seriesModel.XDataSourceIndex][ix];
            // The points are appended in the raw X order; unlike the line builders, nothing here
            // sorts by X.
            dataSeries.Append(xCoord, yMax, yMin);
        }

        return dataSeries;
    }

    /// <summary>
    /// Replaces the band's data with a new series on every call; the band does not depend on the
    /// selected point.
    /// </summary>
    internal static void SetMaxMinBandDataSeries(ParametricStudyModel dataModel, SeriesModel seriesModel, BandRenderableSeriesViewModel viewModel)
    {
        viewModel.DataSeries = GetXyyDataSeries(dataModel, seriesModel);
    }

    /// <summary>
    /// Opacity applies to the whole band element, on top of the fill color.
    /// </summary>
    internal static void SetMaxMinBandOpacity(SeriesModel seriesModel, BandRenderableSeriesViewModel viewModel)
    {
        viewModel.Opacity = seriesModel.MaxMinBandOpacity;
    }
}
