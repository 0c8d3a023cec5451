/*
 * Colours a 3D surface mesh with one colour for every cell, ignoring the cell indices. The colour
 * follows the series' colour source: the dependent colour of the series' Y data source, the custom
 * colour, or the colormap colour at 0. Any other source throws NotImplementedException. Both
 * models are read on each call rather than cached, so their current values are used.
 */
using ParametricDataDotNetStandard.Model;

using SciChart.Charting3D.RenderableSeries;

using System;
using System.Windows.Media;

namespace Viewer.Generic.SciChartWrapper;

internal class SciChartWrapperMeshPalette(ParametricStudyModel dataModel, SeriesModel seriesModel) : SciChart.Charting3D.RenderableSeries.ISurfaceMeshPaletteProvider3D
{
	private readonly ParametricStudyModel _dataModel = dataModel;

	private readonly SeriesModel _seriesModel = seriesModel;

	public void OnAttach(SciChart.Charting3D.RenderableSeries.IRenderableSeries3D renderSeries)
	{
	}

	public void OnDetached()
	{
	}

	public Color? OverrideCellColor(IRenderableSeries3D series, int xIndex, int zIndex)
	{
		Color mediaColor = _seriesModel.ColorSource switch
		{
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.YDataSource => ColorHelper.ToMediaColor(_dataModel.DependentColors[_seriesModel.YDataSourceIndex]),
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.Custom => ColorHelper.ToMediaColor(_seriesModel.ColorCustom),
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.Colormap => Colormapping.GetNearestColormapColor(0f, _seriesModel.Colormap),
			_ => throw new NotImplementedException()
		};

		return _seriesModel.ColorSource switch
		{
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.YDataSource => mediaColor,
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.Custom => mediaColor,
			ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.Colormap => mediaColor,
			_ => throw new NotImplementedException()
		};
	}
}
