/*
 * Lets a view edit the colour of the selected series, which the main view model stores. The getter
 * converts that colour to a WPF media colour, and the setter converts it back. The reset command
 * copies the series' global dependent colour back into the main view model.
 */
using System.Windows.Media;
using Viewer.Generic;
using Viewer.ViewModel.Main;

namespace Viewer.ViewModel;

internal class SeriesColorViewModel : ViewModelBase
{
    private readonly MainViewModel _mainViewModel;

    private RelayCommand? _resetToGlobal;

    public SeriesColorViewModel() { }

    public SeriesColorViewModel(MainViewModel mainViewModel) { _mainViewModel = mainViewModel; }

    public Color CurrentColor
    {
        get { return _mainViewModel.SelectedSeriesColor.ToMediaColor(); }
        set
        {
            // The null check covers the parameterless constructor. Comparing first means an
            // unchanged colour is neither written nor announced.
            if (_mainViewModel == null || _mainViewModel.SelectedSeriesColor.ToMediaColor() == value) return;
            _mainViewModel.SelectedSeriesColor = value.ToDrawingColor();

            RaisePropertyChanged(nameof(CurrentColor));
        }
    }

    /// <summary>
    /// The command is created on first access and then reused.
    /// </summary>
    public RelayCommand ResetToGlobal { get => _resetToGlobal ??= new RelayCommand(ResetToGlobalExecute); }

    public void ResetToGlobalExecute()
    {
        // This does nothing when there is no global model or no selected series, because the
        // colour table comes from the global model.
        if (_mainViewModel == null || _mainViewModel.GlobalModel == null || !_mainViewModel.SelectedSeriesKey.HasValue) return;

        // The series' Y data source indexes DependentColors.
        var index = _mainViewModel.SelectedSeries!.YDataSourceIndex;

        _mainViewModel.SelectedSeriesColor = _mainViewModel.GlobalModel.DependentColors[index];
        RaisePropertyChanged(nameof(CurrentColor));
    }
}
