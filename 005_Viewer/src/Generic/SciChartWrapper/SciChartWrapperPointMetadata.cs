/*
 * Carries the fixed float that SciChartWrapperColorPalette turns into a point colour. IsSelected
 * is a plain property, and subscribing to PropertyChanged throws NotSupportedException, so no
 * change is ever reported.
 */
using SciChart.Charting.Visuals.RenderableSeries;

using System.ComponentModel;

namespace Viewer.Generic.SciChartWrapper;

internal class SciChartWrapperPointMetadata(float colorValue) : SciChart.Charting.Model.DataSeries.IPointMetadata
{
	private readonly float _colorValue = colorValue;

	public float ColorValue => _colorValue;

	public bool IsSelected { get; set; }

	public event PropertyChangedEventHandler PropertyChanged
	{
		add => throw new System.NotSupportedException();
		remove => throw new System.NotSupportedException();
	}
}
