namespace Viewer.ViewModel.Main;

internal partial class MainViewModel
{
    /// <summary>
    /// Get whether or not an axis of the selected chart is currently selected.
    /// </summary>
    public bool SelectedAxisDefined => SelectedChartDefined && SelectedAxis is not null && SelectedAxisKey is not null;
    /// <summary>
    /// Get whether or not a series of the selected chart is currently selected.
    /// </summary>
    public bool SelectedSeriesDefined => SelectedChartDefined && SelectedSeries is not null && SelectedSeriesKey is not null;
}
