namespace Viewer.Generic.SciChartWrapper;

/// <summary>
/// The axis a section plane stands across: the plane holds the other two axes.
/// </summary>
internal enum PlaneNormal
{
	XAxis,
	YAxis,
	ZAxis
}
