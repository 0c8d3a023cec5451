/*
 * Starts loading SciChart's native 2D and 3D libraries and license with the stored key, without
 * waiting for completion, and silences VisualXccelerator warnings.
 */
using SciChart.Charting;
using SciChart.Charting.Visuals;
using SciChart.Charting3D;

namespace Viewer.Generic.SciChartWrapper;

internal static class SciChartInitialize
{
	internal static void Initialize()
	{
		SciChart2D3DInitializer.LoadLibrariesAndLicenseAsync(_key, null);
		VisualXcceleratorEngine.WriteWarningsToOutput = false;
	}

	private static readonly string _key = "YOUR-SCICHART-RUNTIME-LICENSE-KEY";
}
