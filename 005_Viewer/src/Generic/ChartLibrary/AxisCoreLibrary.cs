/*
 * Copies settings from an AxisModel onto SciChart axis view models, one property per method, and
 * works for both 2D and 3D axes. Methods that take IAxisCoreViewModel accept either kind. The band
 * and gridline methods check the concrete type and leave any view model that is neither
 * NumericAxis3DViewModel nor NumericAxisViewModel unchanged. SetFontSize and the two spacing
 * methods require the AxisCoreViewModel class.
 */
using ParametricDataDotNetStandard.Model;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals.Axes;
using SciChart.Charting3D.Model.ChartSeries;
using SciChart.Data.Model;

namespace Viewer.Generic.ChartLibrary;

internal static class AxisCoreLibrary
{
    internal static void SetTitle(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        viewModel.AxisTitle = axisModel.Title;
    }

    internal static void SetFontSize(AxisModel axisModel, AxisCoreViewModel viewModel)
    {
        viewModel.FontSize = axisModel.FontSize;
    }

    internal static void SetAutoRange(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        // AutoRange is always Never, whatever the model says, so the chart does not rescale to its
        // data. The range set by SetVisibleRange then stays in force.
        viewModel.AutoRange = AutoRange.Never;
    }

    internal static void SetBandVisibility(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        switch (viewModel)
        {
            // Each case sets the same flag on its own view model type. Any other type falls
            // through the switch untouched.
            case NumericAxis3DViewModel numericAxis3DViewModel:
                numericAxis3DViewModel.DrawMajorBands = axisModel.ShowGridBands;
                return;
            case NumericAxisViewModel numericAxisViewModel:
                numericAxisViewModel.DrawMajorBands = axisModel.ShowGridBands;
                break;
        }
    }

    internal static void SetFlipCoordinates(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        viewModel.FlipCoordinates = axisModel.ReverseOrder;
    }

    internal static void SetTickLabelFormat(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        // For example, with UseScientificNotation false and NumDecimalDigits 2, the format is "F2"
        // and 3.14159 shows as "3.14". With it true, the format is "E2" and the label is
        // "3.14E+000".
        viewModel.TextFormatting = string.Format(axisModel.UseScientificNotation ? "E{0}" : "F{0}", axisModel.NumDecimalDigits);
    }

    internal static void SetVisibleRange(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        // RangeMin and RangeMax are passed through exactly as given. Nothing here checks that the
        // minimum is below the maximum.
        viewModel.VisibleRange = new DoubleRange(axisModel.RangeMin, axisModel.RangeMax);
    }

    internal static void SetMajorGridLineVisibility(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        switch (viewModel)
        {
            case NumericAxis3DViewModel numericAxis3DViewModel:
                numericAxis3DViewModel.DrawMajorGridLines = axisModel.MajorGridlineVisible;
                return;
            case NumericAxisViewModel numericAxisViewModel:
                numericAxisViewModel.DrawMajorGridLines = axisModel.MajorGridlineVisible;
                break;
        }
    }

    internal static void SetAutomaticGridlineSpacing(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        // When AutoTicks is true, SciChart chooses the tick spacing itself. The MajorDelta and
        // MinorDelta values set below only apply when it is false.
        viewModel.AutoTicks = axisModel.AutomaticGridlineSpacing;
    }

    internal static void SetMinorGridLineVisibility(AxisModel axisModel, IAxisCoreViewModel viewModel)
    {
        switch (viewModel)
        {
            case NumericAxis3DViewModel numericAxis3DViewModel:
                numericAxis3DViewModel.DrawMinorGridLines = axisModel.MinorGridlineVisible;
                return;
            case NumericAxisViewModel numericAxisViewModel:
                numericAxisViewModel.DrawMinorGridLines = axisModel.MinorGridlineVisible;
                break;
        }
    }

    internal static void SetMajorGridLineSpacing(AxisModel axisModel, AxisCoreViewModel viewModel)
    {
        // The spacing is given in axis data units, the same units as RangeMin and RangeMax.
        viewModel.MajorDelta = axisModel.MajorGridlineSpacing;
    }

    internal static void SetMinorGridLineSpacing(AxisModel axisModel, AxisCoreViewModel viewModel)
    {
        viewModel.MinorDelta = axisModel.MinorGridlineSpacing;
    }
}
