
/*
 * Colours each 2D point by the nearest colour of the chosen colormap. The float in the point's
 * SciChartWrapperPointMetadata is first scaled between the min and max given at construction.
 * Stroke, fill and point marker all use that one lookup.
 */
using SciChart.Charting.Visuals.PaletteProviders;

using System.Windows.Media;

using Colormaps = ParametricDataDotNetStandard.Model.SeriesModel.Colormaps;

namespace Viewer.Generic.SciChartWrapper;

internal class SciChartWrapperColorPalette(Colormaps colormap, float min, float max) : IStrokePaletteProvider, IFillPaletteProvider, IPointMarkerPaletteProvider
{
	private readonly Colormaps _colormap = colormap;
	private readonly float _min = min;
	private readonly float _range = max - min;

	public void OnBeginSeriesDraw(SciChart.Charting.Visuals.RenderableSeries.IRenderableSeries rSeries)
	{
	}

	public Brush OverrideFillBrush(SciChart.Charting.Visuals.RenderableSeries.IRenderableSeries rSeries, int index, SciChart.Charting.Model.DataSeries.IPointMetadata metadata)
	{
		Color? color = OverrideStrokeColor(rSeries, index, metadata);
		return color is null ? null : new SolidColorBrush((Color)color);
	}

	public PointPaletteInfo? OverridePointMarker(SciChart.Charting.Visuals.RenderableSeries.IRenderableSeries rSeries, int index, SciChart.Charting.Model.DataSeries.IPointMetadata metadata)
	{
		return new PointPaletteInfo
		{
			Fill = OverrideStrokeColor(rSeries, index, metadata),
			Stroke = OverrideStrokeColor(rSeries, index, metadata)
		};
	}

	public Color? OverrideStrokeColor(SciChart.Charting.Visuals.RenderableSeries.IRenderableSeries rSeries, int index, SciChart.Charting.Model.DataSeries.IPointMetadata metadata)
	{
		if (metadata is not null)
		{
			float colorValue = ((SciChartWrapperPointMetadata)metadata).ColorValue;

			// With min 10 and max 30, a value of 25 maps to 0.75. Values outside min..max fall
			// outside 0..1, and equal min and max give a zero _range, so float division yields
			// infinity or NaN. Points without metadata get null; other metadata types throw on the
			// cast.
			float transformedColorValue = (colorValue - _min) / _range;
			return Colormapping.GetNearestColormapColor(transformedColorValue, _colormap);
		}

		return null;
	}
}
