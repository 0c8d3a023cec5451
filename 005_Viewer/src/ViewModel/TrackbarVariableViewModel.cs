/*
 * Drives one slider row for a study variable, either independent or dependent. The row's name,
 * colour, value and slicer flag are read from the main view model's global model. An independent
 * variable steps through the sorted values of its first data set by index. Typed text snaps to the
 * nearest of those values. A dependent variable has one position and shows a preformatted value
 * string. The slicer flag has no local copy: it reads and writes the global model's arrays, and
 * any change makes every chart update its slicer visibility.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Media;
using Viewer.Generic;
using Viewer.ViewModel.Main;

namespace Viewer.ViewModel;

internal class TrackbarVariableViewModel : ViewModelBase
{
    private List<float> _valueList = new();
    private string? _currentValue;
    private Color _currentColor;
    private readonly MainViewModel _mainViewModel;
    private int _currentIndex;

    public TrackbarVariableViewModel()
    {
        CurrentColor = Colors.AliceBlue;
        CurrentIndex = 0;
        ShowSlicer = false;
    }

    /// <summary>
    /// `this()` runs first while `_mainViewModel` is still null. Its defaults therefore only touch
    /// local fields, and its ShowSlicer write is ignored.
    /// </summary>
    internal TrackbarVariableViewModel(MainViewModel mainViewModel, bool isDependent, int dataSourceIndex) : this()
    {
        _mainViewModel = mainViewModel;
        IsDependent = isDependent;
        DataSourceIndex = dataSourceIndex;

        if (_mainViewModel.GlobalModel == null)
            return;

        if (IsDependent)
        {
            Name = _mainViewModel.GlobalDependentNames[DataSourceIndex];

            // A dependent variable cannot be stepped, so it gets a single tick position.
            CountPositions = 1;
            CurrentColor = _mainViewModel.GlobalModel.DependentColors[DataSourceIndex].ToMediaColor();
            // This writes back the value already stored in the global model, so no change is
            // announced.
            ShowSlicer = _mainViewModel.GlobalModel.ShowSlicersDependent[DataSourceIndex];
            var defaultPoint = _mainViewModel.GlobalModel.GetDependentPoint(_mainViewModel.GlobalCurrentIndicies);
            // The format gives signed scientific notation with two decimals; for example, 1234.5
            // shows as "+1.23E+03" and -0.05 as "-5.00E-02".
            CurrentValue = defaultPoint[DataSourceIndex].ToString("+0.00E+00;-0.00E+00");
        }
        else
        {
            Name = _mainViewModel.GlobalIndependentCollectionNames[DataSourceIndex];
            _valueList = _mainViewModel.GlobalModel.RawData.IndependentData[DataSourceIndex][0];
            // CountPositions is the highest valid index, not the count. For example, five values
            // give 4, and the slider runs from 0 to 4.
            CountPositions = _valueList.Count - 1;
            CurrentColor = _mainViewModel.GlobalModel.IndependentColors[DataSourceIndex].ToMediaColor();
            CurrentIndex = _mainViewModel.GlobalModel.CurrentIndIndices[DataSourceIndex];
            ShowSlicer = _mainViewModel.GlobalModel.ShowSlicersIndependent[DataSourceIndex];
        }

        var localList = new DoubleCollection();
        // This produces ticks 1 through CountPositions; with CountPositions 4, that gives ticks 1,
        // 2, 3 and 4.
        foreach (var i in Enumerable.Range(1, CountPositions))
        {
            localList.Add(i);
        }

        TickPositions = localList;
    }

    public bool IsDependent { get; }
    public bool IsNotDependent => !IsDependent;
    public int CountPositions { get; }

    public DoubleCollection TickPositions { get; }
    public string Name { get; }
    public int DataSourceIndex { get; }

    public bool ShowSlicer
    {
        get
        {
            if (_mainViewModel != null && _mainViewModel.GlobalModel != null)
            {
                // An independent variable uses the independent flags and a dependent one uses the
                // dependent flags, both indexed by DataSourceIndex.
                if (!IsDependent)
                    return _mainViewModel.GlobalModel.ShowSlicersIndependent[DataSourceIndex];
                else
                    return _mainViewModel.GlobalModel.ShowSlicersDependent[DataSourceIndex];
            }
            return false;
        }
        set
        {
            if (_mainViewModel == null || _mainViewModel.GlobalModel == null) return;

            if (IsDependent)
            {
                if (_mainViewModel.GlobalModel.ShowSlicersDependent[DataSourceIndex] != value)
                {
                    _mainViewModel.GlobalModel.ShowSlicersDependent[DataSourceIndex] = value;
                    RaisePropertyChanged(nameof(ShowSlicer));
                    // Every chart is told which variable changed, so each can show or hide that
                    // slicer.
                    foreach (var chartBaseViewModel in _mainViewModel.GlobalChartBaseViewModelCollection)
                    {
                        chartBaseViewModel.SlicerUpdateVisibility(IsDependent, DataSourceIndex);
                    }
                }
            }
            else
            {
                if (_mainViewModel.GlobalModel.ShowSlicersIndependent[DataSourceIndex] != value)
                {
                    _mainViewModel.GlobalModel.ShowSlicersIndependent[DataSourceIndex] = value;
                    RaisePropertyChanged(nameof(ShowSlicer));
                    foreach (var chartBaseViewModel in _mainViewModel.GlobalChartBaseViewModelCollection)
                    {
                        chartBaseViewModel.SlicerUpdateVisibility(IsDependent, DataSourceIndex);
                    }
                }
            }
        }
    }

    /// <summary>
    /// Brush and CurrentColor share `_currentColor`, and each setter announces both properties. A
    /// new brush is built on every read, and the setter expects a SolidColorBrush.
    /// </summary>
    public Brush Brush
    {
        get { return new SolidColorBrush(_currentColor); }
        set
        {
            if ((value as SolidColorBrush)!.Color == _currentColor) return;
            _currentColor = (value as SolidColorBrush)!.Color;
            RaisePropertyChanged(nameof(Brush));
            RaisePropertyChanged(nameof(CurrentColor));
        }
    }

    public Color CurrentColor
    {
        get { return _currentColor; }
        set
        {
            if (value == _currentColor) return;

            _currentColor = value;
            RaisePropertyChanged(nameof(CurrentColor));
            RaisePropertyChanged(nameof(Brush));
        }
    }

    public int CurrentIndex
    {
        get { return _currentIndex; }
        set
        {
            if (value == _currentIndex) return;

            _currentIndex = value;
            RaisePropertyChanged(nameof(CurrentIndex));
            // For an independent variable the displayed value comes from the index, so it changes
            // together with the index.
            RaisePropertyChanged(nameof(CurrentValue));
        }
    }

    public string? CurrentValue
    {
        get
        {
            var val = IsDependent || _valueList == null ? 0 : _valueList[CurrentIndex];
            // A dependent variable shows its stored string. An independent variable formats the
            // value at CurrentIndex.
            return IsDependent? _currentValue: val.ToString("+0.00E+00;-0.00E+00");
        }
        set
        {
            if (value == _currentValue) return;
            if (IsDependent)
            {
                _currentValue = value;
                RaisePropertyChanged(nameof(CurrentValue));
                return;
            }

            if (_valueList == null) return;

            if (!float.TryParse(value, out var result))
                throw new FormatException("CurrentValue set string could not be parsed to float.");

            // BinarySearch needs `_valueList` in ascending order. A negative result is the bitwise
            // complement of the index where the value would be inserted.
            var index = _valueList.BinarySearch(result);
            if (index >= 0)
            {
                CurrentIndex = index;
                return;
            }

            index = ~index;
            // An insertion point of 0 means the value lies below the first entry, so the first
            // index is used.
            if (index == 0)
            {
                CurrentIndex = 0;
                return;
            }
            // An insertion point equal to the count means the value lies above the last entry, so
            // the last index is used.
            if (index - 1 == CountPositions)
            {
                CurrentIndex = CountPositions;
                return;
            }

            var diffBefore = Math.Abs(_valueList[index - 1] - result);
            var diffAfter = Math.Abs(_valueList[index] - result);
            // Ties go to the lower index. For example, with values [1, 2, 4], typing 3 gives
            // insertion point 2 and equal distances of 1, so index 1 is selected.
            CurrentIndex = diffBefore <= diffAfter ? index - 1 : index;
        }
    }
}
