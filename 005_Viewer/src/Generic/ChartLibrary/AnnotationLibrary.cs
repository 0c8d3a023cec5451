/*
 * Configures SciChart line annotations for axis zero lines and for data slicers, one property per
 * call, so a caller builds an annotation by applying several setters to the same view model. A
 * slicer is a pair of lines: a 5-wide white background under a 3-wide foreground in the data
 * source colour, with only the foreground labelled. Dependent slicers attach to a Y axis id and
 * independent ones to an X axis id, and both lines of a pair get the same axis id, position and
 * visibility.
 */
using ParametricDataDotNetStandard.Model;

using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals.Annotations;

using System.Windows.Media;

namespace Viewer.Generic.ChartLibrary;

internal static class AnnotationLibrary
{
	/// <summary>
	/// An X axis gets a vertical line; every other axis type, Z included, gets a horizontal one.
	/// </summary>
	internal static LineAnnotationViewModel CreateZeroLine(AxisModel axisModel)
	{
		return axisModel.AxisType == AxisModel.AxisTypes.X
			? new VerticalLineAnnotationViewModel()
			: new HorizontalLineAnnotationViewModel();
	}

	internal static void SetZeroLineCanvas(LineAnnotationViewModel viewModel)
	{
		viewModel.AnnotationCanvas = AnnotationCanvas.BelowChart;
	}

	internal static void SetZeroLinePosition(LineAnnotationViewModel viewModel)
	{
		// Both coordinates are zeroed so one call serves vertical lines, placed by X1, and
		// horizontal lines, placed by Y1.
		viewModel.X1 = 0;
		viewModel.Y1 = 0;
	}

	internal static void SetZeroLineAxisId(AxisModel axisModel, LineAnnotationViewModel viewModel)
	{
		if (axisModel.AxisType == AxisModel.AxisTypes.X)
		{
			viewModel.XAxisId = axisModel.AxisKey.ToString();
		}
		else
		{
			viewModel.YAxisId = axisModel.AxisKey.ToString();
		}
	}

	internal static void SetZeroLineVisibility(AxisModel axisModel, LineAnnotationViewModel viewModel)
	{
		viewModel.IsHidden = !axisModel.ZeroGridlineVisible;
	}

	internal static void SetZeroLineStrokeThickness(AxisModel axisModel, LineAnnotationViewModel viewModel)
	{
		viewModel.StrokeThickness = axisModel.ZeroGridlineWeight;
	}

	internal static void SetZeroLineColor(AxisModel axisModel, LineAnnotationViewModel viewModel, bool isDarkMode)
	{
		// The default colour is white in dark mode and black otherwise; the cast gives both
		// branches the type Color?.
		viewModel.Stroke = axisModel.ZeroGridlineUseDefaultColor
			? (isDarkMode ? Colors.White : Colors.Black)
			: (Color?)ColorHelper.ToMediaColor(axisModel.ZeroGridlineCustomColor);
	}

	public static void SetSlicerVisibility(ParametricStudyModel dataModel, int dataSourceIndex, bool isDependent, LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		foregroundViewModel.IsHidden = isDependent ? (!dataModel.ShowSlicersDependent[dataSourceIndex]) : (!dataModel.ShowSlicersIndependent[dataSourceIndex]);
		backgroundViewModel.IsHidden = foregroundViewModel.IsHidden;
	}

	public static void SetSlicerStrokeColor(ParametricStudyModel dataModel, int dataSourceIndex, bool isDependent, LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		foregroundViewModel.Stroke = isDependent ? ColorHelper.ToMediaColor(dataModel.DependentColors[dataSourceIndex]) : ColorHelper.ToMediaColor(dataModel.IndependentColors[dataSourceIndex]);
		backgroundViewModel.Stroke = Colors.White;

		if (foregroundViewModel.Stroke is not null)
		{
			Color foregroundStroke = (Color)foregroundViewModel.Stroke;

			// Relative luminance as in sRGB/WCAG: each channel is scaled to 0..1 and linearised
			// (values up to 0.04045 are divided by 12.92, larger ones follow the 2.4 power curve),
			// then weighted. Pure red gives 0.2126 and pure blue 0.0722.
			double[] rgbValues = [foregroundStroke.R, foregroundStroke.G, foregroundStroke.B];

			for (int i = 0; i < 3; i++)
			{
				rgbValues[i] /= 255;

				rgbValues[i] = rgbValues[i] <= 0.04045 ? (rgbValues[i] / 12.92) : (System.Math.Pow((rgbValues[i] + 0.055) / 1.055, 2.4));
			}

			const double wR = 0.2126;
			const double wG = 0.7152;
			const double wB = 0.0722;

			double relativeLuminance = (wR * rgbValues[0]) + (wG * rgbValues[1]) + (wB * rgbValues[2]);

			// Above 0.179, black text contrasts more than white, since (L+0.05)/0.05 equals
			// 1.05/(L+0.05) at about that L; red therefore gets black labels and blue gets white.
			// Only labels already in AnnotationLabels are recoloured, and SetSlicerLabelPlacement
			// replaces that list, so it must run first.
			foreach (AnnotationLabel annotationLabel in foregroundViewModel.AnnotationLabels)
			{
				annotationLabel.Foreground = relativeLuminance > 0.179 ? Brushes.Black : Brushes.White;
			}
		}
	}

	public static void SetSlicerStrokeThickness(LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		foregroundViewModel.StrokeThickness = 3;
		backgroundViewModel.StrokeThickness = 5;
	}

	public static void SetSlicerAxisId(int axisKey, bool isDependent, LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		if (isDependent)
		{
			foregroundViewModel.YAxisId = axisKey.ToString();
			backgroundViewModel.YAxisId = axisKey.ToString();
		}
		else
		{
			foregroundViewModel.XAxisId = axisKey.ToString();
			backgroundViewModel.XAxisId = axisKey.ToString();
		}
	}

	public static void SetSlicerLabelPlacement(LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		foregroundViewModel.AnnotationLabels = [new AnnotationLabel
			{
				LabelPlacement = LabelPlacement.BottomRight
			}
		];

		backgroundViewModel.ShowLabel = false;
	}

	public static void SetSlicerFontSize(ChartModel chartModel, int axisKey, LineAnnotationWithLabelsBaseViewModel foregroundViewModel)
	{
		foregroundViewModel.FontSize = chartModel.Axes[axisKey].FontSize;
	}

	public static void SetSlicerPosition(ParametricStudyModel dataModel, ChartModel chartModel, int axisKey, int dataSourceIndex, System.Collections.Generic.List<int> indicies, LineAnnotationWithLabelsBaseViewModel foregroundViewModel, LineAnnotationWithLabelsBaseViewModel backgroundViewModel)
	{
		// X and Z axes read element indicies[dataSourceIndex] of
		// IndependentData[dataSourceIndex][0], so indicies [4, 7] with dataSourceIndex 1 gives
		// IndependentData[1][0][7]; any other axis takes entry dataSourceIndex of
		// GetDependentPoint(indicies). Only an X axis moves X1; the others move Y1.
		if (chartModel.Axes[axisKey].AxisType == AxisModel.AxisTypes.X)
		{
			foregroundViewModel.X1 = dataModel.RawData.IndependentData[dataSourceIndex][0][indicies[dataSourceIndex]];
			backgroundViewModel.X1 = dataModel.RawData.IndependentData[dataSourceIndex][0][indicies[dataSourceIndex]];
		}
		else if (chartModel.Axes[axisKey].AxisType == AxisModel.AxisTypes.Z)
		{
			foregroundViewModel.Y1 = dataModel.RawData.IndependentData[dataSourceIndex][0][indicies[dataSourceIndex]];
			backgroundViewModel.Y1 = dataModel.RawData.IndependentData[dataSourceIndex][0][indicies[dataSourceIndex]];
		}
		else
		{
			float independentValue = dataModel.GetDependentPoint(indicies)[dataSourceIndex];

			foregroundViewModel.Y1 = independentValue;
			backgroundViewModel.Y1 = independentValue;
		}
	}
}
