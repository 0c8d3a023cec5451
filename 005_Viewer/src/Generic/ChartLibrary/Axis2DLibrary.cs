/*
 * Copies placement, title font size and id from an AxisModel onto a SciChart 2D axis view model,
 * one property per method, so the calls can run in any order. SetAlignment and SetId accept only
 * X, Y and Z axes and throw InvalidOperationException for any other AxisType.
 */
using System;
using ParametricDataDotNetStandard.Model;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals.Axes;

namespace Viewer.Generic.ChartLibrary;

internal static class Axis2DLibrary
{
    internal static void SetAlignment(AxisModel axisModel, IAxisViewModel viewModel)
    {
        // UseFarAxisPosition picks the far side: an X axis goes to Top instead of Bottom, and a Y
        // axis to Right instead of Left. Z axes are placed the same way as Y axes.
        viewModel.AxisAlignment = axisModel.AxisType switch
        {
            AxisModel.AxisTypes.X      => axisModel.UseFarAxisPosition ? AxisAlignment.Top   : AxisAlignment.Bottom,
            AxisModel.AxisTypes.Y      => axisModel.UseFarAxisPosition ? AxisAlignment.Right : AxisAlignment.Left,
            AxisModel.AxisTypes.Z => axisModel.UseFarAxisPosition ? AxisAlignment.Right : AxisAlignment.Left,
            _ => throw new InvalidOperationException(),
        };
    }

    internal static void SetTitleFontSize(AxisModel axisModel, IAxisViewModel viewModel)
    {
        viewModel.TitleFontSize = axisModel.FontSize;
    }

    internal static void SetId(AxisModel axisModel, IAxisViewModel viewModel)
    {
        // Every accepted type uses the AxisKey text as the id, so the switch only serves to reject
        // other axis types.
        viewModel.Id = (axisModel.AxisType switch
        {
            AxisModel.AxisTypes.X => axisModel.AxisKey.ToString(),
            AxisModel.AxisTypes.Y => axisModel.AxisKey.ToString(),
            AxisModel.AxisTypes.Z => axisModel.AxisKey.ToString(),
            _ => throw new InvalidOperationException(),
        })!;
    }
}
