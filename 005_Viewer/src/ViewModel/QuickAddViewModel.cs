/*
 * Turns ticked independent and dependent data sources into chart series, either for a new chart or
 * for the chart selected in MainViewModel. BuildData fills the X, Y and Z axis rows and the
 * bubble-size, colormap and projection rows from the main view model's global name lists. Mode
 * switches, axis additions and deletions and the colormap and projection toggles then run
 * QuickViewStateChanged, which the row view models can also call because they receive this
 * instance. That method validates the selection, names new axes, previews SeriesToBeCreated and
 * sets OkToGenerate, which gates the Generate command. GenerateExecute passes the ticked indices
 * to GlobalModel.CreateNewChartOrAddToExistingChart, then selects or refreshes the chart.
 */
using System.Collections.ObjectModel;
using System.Text;
using ParametricDataDotNetStandard.Model;
using static ParametricDataDotNetStandard.Model.ChartModel;
using static ParametricDataDotNetStandard.Model.ParametricStudyModel;
using Viewer.Generic;
using Viewer.ViewModel;
using Viewer.ViewModel.Main;

namespace Viewer.ViewModel;

// ReSharper disable once InconsistentNaming
internal class QuickAddViewModel : ViewModelBase
{
    /// <summary>
    /// One row per Y axis, each listing the dependent names and which of them are ticked. The
    /// setter replaces the whole collection and always notifies, unlike the string and bool setters
    /// below, which skip equal values.
    /// </summary>
    private ObservableCollection<QuickAddDataSourceRowViewModel> _yDataSourceRowViewModelCollection;
    public ObservableCollection<QuickAddDataSourceRowViewModel> YDataSourceRowViewModelCollection
    {
        get => _yDataSourceRowViewModelCollection;
        set
        {
            _yDataSourceRowViewModelCollection = value;
            RaisePropertyChanged(nameof(YDataSourceRowViewModelCollection));
        }
    }
    /// <summary>
    /// One row per X axis, listing the independent names. For series types whose chart is not XY,
    /// UpdateConfigurationExecute trims this to a single row.
    /// </summary>
    private ObservableCollection<QuickAddDataSourceRowViewModel> _xDataSourceRowViewModelCollection;
    public ObservableCollection<QuickAddDataSourceRowViewModel> XDataSourceRowViewModelCollection
    {
        get => _xDataSourceRowViewModelCollection;
        set
        {
            _xDataSourceRowViewModelCollection = value;
            RaisePropertyChanged(nameof(XDataSourceRowViewModelCollection));
        }
    }

    /// <summary>
    /// Non-axis row over the dependent names. GetSelectedBubbleSizeDataSource reads it only while
    /// the series type requires bubble sizes.
    /// </summary>
    private QuickAddDataSourceRowViewModel _bubbleSizeDataSourceRowViewModel;
    public QuickAddDataSourceRowViewModel BubbleSizeDataSourceRowViewModel
    {
        get => _bubbleSizeDataSourceRowViewModel;
        set
        {
            _bubbleSizeDataSourceRowViewModel = value;
            RaisePropertyChanged(nameof(BubbleSizeDataSourceRowViewModel));
        }
    }

    /// <summary>
    /// Single row for the third independent, never a collection. QuickViewStateChanged does nothing
    /// while this is null, so BuildData must have set it before any validation can run.
    /// </summary>
    private QuickAddDataSourceRowViewModel _zDataSourceRowViewModel;

    public QuickAddDataSourceRowViewModel ZDataSourceRowViewModel
    {
        get => _zDataSourceRowViewModel;
        set
        {
            _zDataSourceRowViewModel = value;
            RaisePropertyChanged(nameof(ZDataSourceRowViewModel));
        }
    }

    /// <summary>
    /// Non-axis row over the dependent names. It is read only while ShowColormapDataSourceSelection
    /// is true.
    /// </summary>
    private QuickAddDataSourceRowViewModel _colormapDataSourceRowViewModel;

    public QuickAddDataSourceRowViewModel ColormapDataSourceRowViewModel
    {
        get => _colormapDataSourceRowViewModel;
        set
        {
            _colormapDataSourceRowViewModel = value;
            RaisePropertyChanged(nameof(ColormapDataSourceRowViewModel));
        }
    }
    
    /// <summary>
    /// Non-axis row over the independent names. QuickViewStateChanged enables or disables its items
    /// depending on which independents the X and Z rows already use.
    /// </summary>
    private QuickAddDataSourceRowViewModel _projectionDataSourceRowViewModel;

    public QuickAddDataSourceRowViewModel ProjectionDataSourceRowViewModel
    {
        get => _projectionDataSourceRowViewModel;
        set
        {
            _projectionDataSourceRowViewModel = value;
            RaisePropertyChanged(nameof(ProjectionDataSourceRowViewModel));
        }
    }

    /// <summary>
    /// Caption of the generate button. QuickViewStateChanged sets it to "Generate N series" for a
    /// new chart or "Add N series" for an existing one, where N is the preview count.
    /// </summary>
    private string _generateText;
    public string GenerateText
    {
        get => _generateText;
        set
        {
            if (_generateText != value)
            {
                _generateText = value;
                RaisePropertyChanged(nameof(GenerateText));
            }
        }
    }

    /// <summary>
    /// Tooltip heading. It states either what will happen or that generation is blocked.
    /// </summary>
    private string _generateTooltipHeader;
    public string GenerateTooltipHeader
    {
        get => _generateTooltipHeader;
        set
        {
            if (_generateTooltipHeader != value)
            {
                _generateTooltipHeader = value;
                RaisePropertyChanged(nameof(GenerateTooltipHeader));
            }
        }
    }

    /// <summary>
    /// Tooltip body. When generation is blocked, it holds one line per failed rule, built in
    /// QuickViewStateChanged.
    /// </summary>
    private string _generateTooltipContent;
    public string GenerateTooltipContent
    {
        get => _generateTooltipContent;
        set
        {
            if (_generateTooltipContent != value)
            {
                _generateTooltipContent = value;
                RaisePropertyChanged(nameof(GenerateTooltipContent));
            }
        }
    }

    private string _generateImageSource;
    public string GenerateImageSource
    {
        get => _generateImageSource;
        set
        {
            if (_generateImageSource != value)
            {
                _generateImageSource = value;
                RaisePropertyChanged(nameof(GenerateImageSource));
            }
        }
    }
    
    /// <summary>
    /// Result of the last validation. The setter also raises CanExecuteChanged on Generate, whose
    /// CanExecute returns this flag, so a bound button enables or disables itself.
    /// </summary>
    private bool _okToGenerate;
    public bool OkToGenerate
    {
        get => _okToGenerate;
        set
        {
            if (_okToGenerate != value)
            {
                _okToGenerate = value;
                RaisePropertyChanged(nameof(OkToGenerate));
                Generate?.RaiseCanExecuteChanged();
            }
        }
    }

    /// <summary>
    /// Heading for the Y rows, chosen by series type. The 2D line, area, column and bubble types
    /// get "Y Axes", contour and heatmap name what Y drives, and the 3D types get the singular
    /// form. Any type not listed falls through to "Y Axes".
    /// </summary>
    public string YGroupTitle
    {
        get
        {
            switch (QuickViewSeriesType)
            {
                case SeriesModel.SeriesTypes.Line:
                case SeriesModel.SeriesTypes.Area:
                case SeriesModel.SeriesTypes.Column:
                case SeriesModel.SeriesTypes.Bubble:
                    return "Y Axes";

                case SeriesModel.SeriesTypes.Contour:
                    return "Elevation isolines";

                case SeriesModel.SeriesTypes.Heatmap:
                    return "Heatmap color";

                case SeriesModel.SeriesTypes.Scatter3D:
                case SeriesModel.SeriesTypes.Column3D:
                case SeriesModel.SeriesTypes.Waterfall3D:
                case SeriesModel.SeriesTypes.Surface3D:
                case SeriesModel.SeriesTypes.Bubble3D:
                    return "Y Axis";
            }
            return "Y Axes";
        }
    }

    /// <summary>
    /// Singular heading when the series type does not allow several axes, plural otherwise.
    /// </summary>
    public string XGroupTitle
    {
        get
        {
            if (!SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsMultipleAxes)
                return "X Axis";
            return "X Axes";
        }
    }

    /// <summary>
    /// Preview of the series that GenerateExecute would produce. QuickViewStateChanged replaces it
    /// with a new collection on each run rather than clearing it.
    /// </summary>
    private ObservableCollection<SeriesItemViewModel> _seriesToBeCreated;
    public ObservableCollection<SeriesItemViewModel> SeriesToBeCreated
    {
        get => _seriesToBeCreated;
        set
        {
            _seriesToBeCreated = value;
            RaisePropertyChanged(nameof(SeriesToBeCreated));
        }
    }
    /// <summary>
    /// Creates empty row collections and the default caption without a main view model. With
    /// _mainViewModel null, BuildData and both add-axis commands return at once.
    /// </summary>
    internal QuickAddViewModel()
    {
        _yDataSourceRowViewModelCollection = new ObservableCollection<QuickAddDataSourceRowViewModel>();
        _xDataSourceRowViewModelCollection = new ObservableCollection<QuickAddDataSourceRowViewModel>();
        _seriesToBeCreated = new ObservableCollection<SeriesItemViewModel>();
        _generateText = "Generate";
    }

    /// <summary>
    /// Setting IsNewChart to true changes it from its default false, so its setter already runs
    /// BuildData and QuickViewStateChanged. The explicit BuildData call afterwards rebuilds all
    /// rows once more.
    /// </summary>
    internal QuickAddViewModel(MainViewModel mainViewModel) : this()
    {
        _mainViewModel = mainViewModel;
        IsNewChart = true;
        BuildData();
    }

    /// <summary>
    /// Rebuilds all source rows: one fresh X, Y and Z row for a new chart, or one row per axis of
    /// the selected chart otherwise. _buildingData blocks QuickViewStateChanged until the rows are
    /// complete; the state is then checked once through UpdateConfiguration.
    /// </summary>
    public void BuildData()
    {
        // Without a main view model there are no name lists to build rows from.
        if (_mainViewModel == null) return;
        _buildingData = true;
        // Both collections are cleared in place rather than replaced, so bindings to the existing
        // collection objects stay attached.
        YDataSourceRowViewModelCollection.Clear();
        XDataSourceRowViewModelCollection.Clear();
        
        if (IsNewChart)
        {
            // A new chart starts with exactly one row each for X, Y and Z, each created with the
            // series type's current multi-selection flag. The Z row gets a trailing argument of 1
            // when more than one independent name exists, and 0 otherwise.
            XDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateNewAxisRow(this, false, _mainViewModel.GlobalIndependentCollectionNames, AllowMultipleXDataSourceSelection));
            YDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateNewAxisRow(this, true, _mainViewModel.GlobalDependentNames, AllowMultipleYDataSourceSelection));
            ZDataSourceRowViewModel = QuickAddDataSourceRowViewModel.CreateNewAxisRow(this, false, _mainViewModel.GlobalIndependentCollectionNames, AllowMultipleZDataSourceSelection, _mainViewModel.GlobalIndependentCollectionNames.Count > 1 ? 1 : 0);
        }
        else
        {
            // For an existing chart, each axis already on the selected chart becomes a row
            // carrying its key and title, so GenerateExecute can target that axis instead of
            // creating one.
            if (_mainViewModel.SelectedChartYAxes != null)
            {
                foreach(var axis in _mainViewModel.SelectedChartYAxes!)
                    YDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateExistingAxisRow(this, true, _mainViewModel.GlobalDependentNames, AllowMultipleYDataSourceSelection, axis.AxisKey, axis.Title));
            }
            if (_mainViewModel.SelectedChartXAxes != null)
            {
                foreach(var axis in _mainViewModel.SelectedChartXAxes!)
                    XDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateExistingAxisRow(this, false, _mainViewModel.GlobalIndependentCollectionNames, AllowMultipleXDataSourceSelection, axis.AxisKey, axis.Title));
            }
            // Only the first Z axis of the selected chart is used. If the chart has no Z axis,
            // ZDataSourceRowViewModel keeps whatever row it held before this call.
            if (_mainViewModel.SelectedChartZAxes != null && _mainViewModel.SelectedChartZAxes.Count > 0)
            {
                ZDataSourceRowViewModel = QuickAddDataSourceRowViewModel.CreateExistingAxisRow(this, false,
                    _mainViewModel.GlobalIndependentCollectionNames, AllowMultipleZDataSourceSelection,
                    _mainViewModel.SelectedChartZAxes![0].AxisKey, _mainViewModel.SelectedChartZAxes![0].Title);
            }
        }
        // The bubble-size and colormap rows list dependents, and the projection row lists
        // independents. All three are rebuilt in both modes.
        BubbleSizeDataSourceRowViewModel = QuickAddDataSourceRowViewModel.CreateNonAxisRow(this, true, _mainViewModel.GlobalDependentNames);
        ColormapDataSourceRowViewModel = QuickAddDataSourceRowViewModel.CreateNonAxisRow(this, true, _mainViewModel.GlobalDependentNames);
        ProjectionDataSourceRowViewModel = QuickAddDataSourceRowViewModel.CreateNonAxisRow(this, false, _mainViewModel.GlobalIndependentCollectionNames);

        _buildingData = false;
        // Runs the full refresh once, now that the rows exist: validation, multi-selection flags
        // and trimming for non-XY types.
        UpdateConfiguration?.Execute(null);
    }

    private RelayCommand _updateConfiguration;
    /// <summary>
    /// The command is created on first access and reused afterwards.
    /// </summary>
    public RelayCommand UpdateConfiguration => _updateConfiguration ??= new RelayCommand(UpdateConfigurationExecute);

    /// <summary>
    /// Validates first, then pushes the series type's multi-selection flags into every row. It
    /// expects ZDataSourceRowViewModel to be set, because that row is dereferenced directly.
    /// </summary>
    public void UpdateConfigurationExecute()
    {
        QuickViewStateChanged();
        foreach ( var yRowViewModel in YDataSourceRowViewModelCollection)
        {
            yRowViewModel.AllowsMultipleSelection = AllowMultipleYDataSourceSelection;
        }
        foreach ( var xRowViewModel in XDataSourceRowViewModelCollection)
        {
            xRowViewModel.AllowsMultipleSelection = AllowMultipleXDataSourceSelection;
        }
        ZDataSourceRowViewModel.AllowsMultipleSelection = AllowMultipleZDataSourceSelection;

        // For non-XY chart types only the first X row and the first Y row survive. Rows are
        // removed from the end down to index 1, so the indices of rows not yet visited stay valid,
        // and each DeleteAxis call revalidates. Example: with four Y rows, rows 3, 2 and 1 are
        // deleted, leaving row 0.
        if (SeriesModel.SeriesTypeInfos[QuickViewSeriesType].ChartType != ChartModel.ChartTypes.XY)
        {
            if (YDataSourceRowViewModelCollection.Count > 1)
            {
                for (int i = YDataSourceRowViewModelCollection.Count - 1; i >= 1; i--)
                {
                    DeleteAxis(YDataSourceRowViewModelCollection[i], true);
                }
            }

            if (XDataSourceRowViewModelCollection.Count > 1)
            {
                for (int i = XDataSourceRowViewModelCollection.Count - 1; i >= 1; i--)
                {
                    DeleteAxis(XDataSourceRowViewModelCollection[i], false);
                }
            }
        }
        // Raised again so that bindings keyed to the series type refresh after the rows changed,
        // even though the value itself did not change.
        RaisePropertyChanged(nameof(QuickViewSeriesType));
    }

    private bool _isNewChart;
    /// <summary>
    /// Switching between new-chart and existing-chart mode rebuilds every row from scratch, so
    /// ticks made in the other mode are lost. The rows are then revalidated.
    /// </summary>
    public bool IsNewChart
    {
        get => _isNewChart;
        set
        {
            if (_isNewChart != value)
            {
                _isNewChart = value;
                BuildData();
                QuickViewStateChanged();
                RaisePropertyChanged(nameof(IsNewChart));
            }
        }
    }

    private SeriesModel.SeriesTypes _quickViewSeriesType;

    /// <summary>
    /// The setter only notifies bindings of the derived flags and titles. It neither rebuilds rows
    /// nor revalidates; UpdateConfigurationExecute does that.
    /// </summary>
    public SeriesModel.SeriesTypes QuickViewSeriesType
    {
        get => _quickViewSeriesType;
        set
        {
            if (_quickViewSeriesType != value)
            {
                _quickViewSeriesType = value;
                RaisePropertyChanged(nameof(QuickViewSeriesType));
                RaisePropertyChanged(nameof(ShowBubbleSizeDataSourceSelection));
                RaisePropertyChanged(nameof(ShowZDataSourceSelection));
                RaisePropertyChanged(nameof(ShowProjectionDataSourceSelection));
                RaisePropertyChanged(nameof(ShowColormapDataSourceSelection));
                RaisePropertyChanged(nameof(AllowMultipleXDataSourceSelection));
                RaisePropertyChanged(nameof(AllowMultipleYDataSourceSelection));
                RaisePropertyChanged(nameof(AllowAxisCreation));
                RaisePropertyChanged(nameof(YGroupTitle));
                RaisePropertyChanged(nameof(XGroupTitle));
            }
        }
    }

    /// <summary>
    /// Forces new-chart mode when there is no main view model or its selected chart is not defined;
    /// otherwise the current mode stays. If IsNewChart is already true, the setter sees no change
    /// and nothing is rebuilt.
    /// </summary>
    public void OnLoad()
    {
        if (_mainViewModel == null || !_mainViewModel.SelectedChartDefined == true)
            IsNewChart = true;
    }
    
    /// <summary>
    /// This flag and those below are lookups of QuickViewSeriesType in SeriesModel.SeriesTypeInfos.
    /// They have no setters of their own, which is why the QuickViewSeriesType setter raises their
    /// change notifications.
    /// </summary>
    public bool ShowZDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].RequiresZDataSource;

    public bool ShowProjectionDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsProjectionDataSource;

    public bool ShowBubbleSizeDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].RequiresBubbleSizeDataSource;
    
    /// <summary>
    /// The colormap source row shows only when a custom colormap source is allowed and the type
    /// does not itself require a colormap.
    /// </summary>
    public bool ShowColormapDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsCustomColormapDataSource && !SeriesModel.SeriesTypeInfos[QuickViewSeriesType].RequiresColormap;

    public bool AllowMultipleYDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsMultipleYDataSources;

    public bool AllowMultipleXDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsMultipleXDataSources;

    public bool AllowMultipleZDataSourceSelection => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsMultipleZDataSources;

    public bool AllowAxisCreation => SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsMultipleAxes;
    
    private bool _useColormap;
    /// <summary>
    /// Toggling this flag or UseProjection revalidates. GenerateExecute passes both flags along
    /// with the selected source indices.
    /// </summary>
    public bool UseColormap
    {
        get => _useColormap;
        set
        {
            if (_useColormap != value)
            {
                _useColormap = value;
                QuickViewStateChanged();
                RaisePropertyChanged(nameof(UseColormap));
            }
        }
    }
    
    private bool _useProjection;
    public bool UseProjection
    {
        get => _useProjection;
        set
        {
            if (_useProjection != value)
            {
                _useProjection = value;
                QuickViewStateChanged();
                RaisePropertyChanged(nameof(UseProjection));
            }
        }
    }

    private bool _enableProjection;
    /// <summary>
    /// Set by QuickViewStateChanged, not by the user. It is true while at least one projection item
    /// is still enabled.
    /// </summary>
    public bool EnableProjection
    {
        get => _enableProjection;
        set
        {
            if (_enableProjection != value)
            {
                _enableProjection = value;
                RaisePropertyChanged(nameof(EnableProjection));
            }
        }
    }

    /// <summary>
    /// Returns -1 when the row is missing, empty or hidden for the series type. Otherwise it
    /// returns the Index obtained with FirstOrDefault over the ticked items. The three selectors
    /// below follow the same pattern for their own rows.
    /// </summary>
    private int GetSelectedZDataSource()
    {
        if(ZDataSourceRowViewModel == null || ZDataSourceRowViewModel.ItemNamesAndStates.Count == 0 || ShowZDataSourceSelection == false)
            return -1;
        return ZDataSourceRowViewModel.ItemNamesAndStates.Cast<QuickAddDataSourceRowViewModel.ItemViewModel>().Where(item => item.IsChecked == true).Select(item => item.Index).FirstOrDefault();
    }

    private int GetSelectedProjectionDataSource()
    {
        if(ProjectionDataSourceRowViewModel == null || ProjectionDataSourceRowViewModel.ItemNamesAndStates.Count == 0 || ShowProjectionDataSourceSelection == false)
            return -1;
        return ProjectionDataSourceRowViewModel.ItemNamesAndStates.Cast<QuickAddDataSourceRowViewModel.ItemViewModel>().Where(item => item.IsChecked == true).Select(item => item.Index).FirstOrDefault();
    }

    private int GetSelectedBubbleSizeDataSource()
    {
        if(BubbleSizeDataSourceRowViewModel == null || BubbleSizeDataSourceRowViewModel.ItemNamesAndStates.Count == 0 || ShowBubbleSizeDataSourceSelection == false)
            return -1;

        return BubbleSizeDataSourceRowViewModel.ItemNamesAndStates.Cast<QuickAddDataSourceRowViewModel.ItemViewModel>().Where(item => item.IsChecked == true).Select(item => item.Index).FirstOrDefault();
    }
    
    private int GetSelectedColormapDataSource()
    {
        if(ColormapDataSourceRowViewModel == null || ColormapDataSourceRowViewModel.ItemNamesAndStates.Count == 0 || ShowColormapDataSourceSelection == false)
            return -1;
        return ColormapDataSourceRowViewModel.ItemNamesAndStates.Cast<QuickAddDataSourceRowViewModel.ItemViewModel>().Where(item => item.IsChecked == true).Select(item => item.Index).FirstOrDefault();
    }

    /// <summary>
    /// Removes the row from the Y or X collection, then makes every remaining row re-query its
    /// delete command, because whether a row can be deleted depends on how many rows are left.
    /// Finally it revalidates.
    /// </summary>
    internal void DeleteAxis(QuickAddDataSourceRowViewModel quickAddVariableRowViewModel, bool isDependent)
    {
        if (isDependent)
        {
            _yDataSourceRowViewModelCollection.Remove(quickAddVariableRowViewModel);
            foreach (var item in YDataSourceRowViewModelCollection)
                item.DeleteAxis?.RaiseCanExecuteChanged();
        }
        else 
        {
            _xDataSourceRowViewModelCollection.Remove(quickAddVariableRowViewModel);
            foreach (var item in XDataSourceRowViewModelCollection)
                item.DeleteAxis?.RaiseCanExecuteChanged();
        }
        QuickViewStateChanged();
    }

    /// <summary>
    /// A row may be deleted only while its group holds more than one row, so each group keeps at
    /// least one. Example: with two Y rows, both report true; after one is deleted, the last
    /// reports false.
    /// </summary>
    internal bool DeleteAxisAvailable(QuickAddDataSourceRowViewModel quickAddVariableRowViewModel, bool isDependent)
    {
        if (quickAddVariableRowViewModel != null && isDependent)
        { 
            //dependent
            return _yDataSourceRowViewModelCollection.Count > 1;
        }

        //independent
        return _xDataSourceRowViewModelCollection.Count > 1;
    }
    
    private RelayCommand _addIndendentXAxis;
    public RelayCommand AddIndependentXAxis => _addIndendentXAxis ??= new RelayCommand(AddIndependentXAxisExecute);

    /// <summary>
    /// Appends a fresh, unassigned X row, refreshes every row's delete command because the count
    /// changed, and revalidates. AddDependentYAxisExecute does the same for Y.
    /// </summary>
    public void AddIndependentXAxisExecute()
    {
        if (_mainViewModel == null)
            return;
        XDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateNewAxisRow(this, false, _mainViewModel.GlobalIndependentCollectionNames, AllowMultipleXDataSourceSelection));
        foreach (var item in XDataSourceRowViewModelCollection)
            item.DeleteAxis?.RaiseCanExecuteChanged();
        QuickViewStateChanged();
    }

    private RelayCommand _addDependentYAxis;
    public RelayCommand AddDependentYAxis => _addDependentYAxis ??= new RelayCommand(AddDependentYAxisExecute);

    public void AddDependentYAxisExecute()
    {
        if (_mainViewModel == null)
            return;
        YDataSourceRowViewModelCollection.Add(QuickAddDataSourceRowViewModel.CreateNewAxisRow(this, true, _mainViewModel.GlobalDependentNames, AllowMultipleYDataSourceSelection));
        foreach (var item in YDataSourceRowViewModelCollection)
            item.DeleteAxis?.RaiseCanExecuteChanged();
        QuickViewStateChanged();
    }

    /// <summary>
    /// Central validation pass. In order, it marks independents repeated between X and Z, flags
    /// non-uniform data, enables or disables projection items, names new axes, rebuilds the series
    /// preview, and finally writes the caption, the tooltip and OkToGenerate.
    /// </summary>
    internal void QuickViewStateChanged()
    {
        // Returns early while BuildData is filling rows, or before a Z row exists.
        if (_buildingData || ZDataSourceRowViewModel == null)
            return;

        // In existing-chart mode with nothing selected, generation is disabled with an explanation
        // and no further checks run. The caption still counts the previous preview, since
        // SeriesToBeCreated is not rebuilt on this path.
        if (IsNewChart == false && (_mainViewModel == null || _mainViewModel.SelectedChart == null || _mainViewModel.SelectedChartSeriesCollection == null))
        {
            GenerateText = $"Generate {SeriesToBeCreated.Count} series";
            GenerateTooltipHeader = "No chart is selected";
            GenerateTooltipContent = "A chart must be selected to add new series.";
            OkToGenerate = false;
            return;
        }
        
        //Check that one independent is not repeated
        bool sameIndependentPresentSideBySide;
        // Outside XY charts, an independent may appear only once across all X rows and the Z row.
        // Each ticked Index is recorded, and a second sighting puts it in repeatedIndependent.
        // Example: X ticks indices 0 and 2 and Z ticks 2, so the repeated set is {2}.
        if (SeriesModel.SeriesTypeInfos[QuickViewSeriesType].ChartType != ChartModel.ChartTypes.XY)
        {
            var independentInvolved = new HashSet<int>();
            HashSet<int> repeatedIndependent = new HashSet<int>();
            foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                    {
                        if (independentInvolved.Contains(item.Index))
                            repeatedIndependent.Add(item.Index);
                        else
                            independentInvolved.Add(item.Index);
                    }
                }
            }
            foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
            {
                if (item.IsChecked)
                {
                    if (independentInvolved.Contains(item.Index))
                        repeatedIndependent.Add(item.Index);
                    else
                        independentInvolved.Add(item.Index);
                }
            }

            // The invalid flag is written on every item, ticked or not. An unticked item whose
            // index is repeated is therefore marked too, and marks from earlier runs are cleared.
            foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
                    item.IsInvalid = repeatedIndependent.Contains(item.Index);
            }
            foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
                item.IsInvalid = repeatedIndependent.Contains(item.Index);

            sameIndependentPresentSideBySide = repeatedIndependent.Count > 0;
        }
        else
        {
            // XY charts have no X/Z conflict, so every mark is cleared.
            foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
                    item.IsInvalid = false;
            }
            foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
                item.IsInvalid = false;
            sameIndependentPresentSideBySide = false;
        }

        //Check that non uniform data is not present on 
        bool nonUniformDataInvolved = false;
        // For types that cannot chart non-uniform data, a ticked X item whose IndependentIsUniform
        // entry is false blocks generation. So does a ticked Z item when Z is required. An empty
        // IndependentIsUniform list skips the check, and Item.Index is used directly as the
        // position in that list.
        if (!SeriesModel.SeriesTypeInfos[QuickViewSeriesType].AllowsNonUniformData)
        {
            foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked 
                        && _mainViewModel.GlobalModel.ProcessedData.IndependentIsUniform.Count > 0
                        && !_mainViewModel.GlobalModel.ProcessedData.IndependentIsUniform[item.Index]
                        )
                        nonUniformDataInvolved = true;
                }
            }
            if (SeriesModel.SeriesTypeInfos[QuickViewSeriesType].RequiresZDataSource)
            {
                foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked 
                        && _mainViewModel.GlobalModel.ProcessedData.IndependentIsUniform.Count > 0
                        && !_mainViewModel.GlobalModel.ProcessedData.IndependentIsUniform[item.Index]
                        )
                        nonUniformDataInvolved = true;
                }
            }
        }
        
        //Decides if projection data source must be enabled based on data source selection
        if (ShowProjectionDataSourceSelection)
        {
            // Collects the independents already in use: every X row when several X sources are
            // allowed, otherwise only the first row, plus the Z row when it is shown.
            var independentSelected = new HashSet<int>();
            foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                        independentSelected.Add(item.Index);
                }
                if (!AllowMultipleXDataSourceSelection)
                    break;
            }

            if (ShowZDataSourceSelection && ZDataSourceRowViewModel != null)
            {
                foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                        independentSelected.Add(item.Index);
                }
            }

            // enableProjection starts true and turns false as soon as one projection item stays
            // enabled, so EnableProjection ends up as its negation. Items whose independent is in
            // use are disabled and unticked, and needToClearItems records that a ticked one was
            // lost.
            bool enableProjection = true;
            bool needToClearItems = false;
            if (ProjectionDataSourceRowViewModel != null)
            {
                foreach (var item in ProjectionDataSourceRowViewModel.ItemNamesAndStates)
                {
                    item.IsEnabled = !independentSelected.Contains(item.Index);
                    if (item.IsEnabled)
                        enableProjection = false;
                    else
                    {
                        if (item.IsChecked)
                            needToClearItems = true;
                        item.IsChecked = false;
                    }
                }

                // The first enabled item receives a fallback tick when a ticked item was just
                // cleared, or when EnableProjection is about to change. Example: X uses 0 and Z
                // uses 1, and projection offers 0, 1 and 2. Items 0 and 1 are disabled and item 2
                // stays enabled; if EnableProjection was false, item 2 is ticked and
                // EnableProjection becomes true.
                if (needToClearItems || EnableProjection == enableProjection)
                {
                    foreach (var item in ProjectionDataSourceRowViewModel.ItemNamesAndStates)
                    {
                        if (item.IsEnabled)
                        {
                            item.IsChecked = true;
                            break;
                        }
                    }
                }
                
                EnableProjection = !enableProjection;
            }
        }

        // New axes, but not existing ones, are named after their ticked items joined by "/", or
        // get a placeholder when nothing is ticked. newAxisNames counts each base name, so a
        // repeat gets a numeric suffix. Example: two new Y rows both ticking Mass and Cost become
        // "Mass/Cost" and "Mass/Cost 2", and a third becomes "Mass/Cost 3".
        var newAxisNames = new Dictionary<string, int>();
        foreach (var yAxisRowViewModel in YDataSourceRowViewModelCollection)
        {
            if (yAxisRowViewModel.IsExistingAxis == false)
            {
                List<string> baseNames = new List<string>();
                foreach (var item in yAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                        baseNames.Add(item.Name);
                }

                if (baseNames.Count > 0)
                    yAxisRowViewModel.Name = String.Join("/", baseNames);
                else
                    yAxisRowViewModel.Name = "Empty Y Axis";
                if (!newAxisNames.TryAdd(yAxisRowViewModel.Name, 1))
                {
                    newAxisNames[yAxisRowViewModel.Name]++;
                    yAxisRowViewModel.Name += " "+newAxisNames[yAxisRowViewModel.Name];
                }
            }
        }

        // X rows share the counter with Y rows, so an X axis whose name matches a Y axis name also
        // gets a suffix.
        foreach (var xAxisRowViewModel in XDataSourceRowViewModelCollection)
        {
            if (xAxisRowViewModel.IsExistingAxis == false)
            {
                List<string> baseNames = new List<string>();
                foreach (var item in xAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                        baseNames.Add(item.Name);
                }

                if (baseNames.Count > 0)
                    xAxisRowViewModel.Name = String.Join("/", baseNames);
                else
                    xAxisRowViewModel.Name = "Empty X Axis ";
                if (!newAxisNames.TryAdd(xAxisRowViewModel.Name, 1))
                {
                    newAxisNames[xAxisRowViewModel.Name]++;
                    xAxisRowViewModel.Name += " "+newAxisNames[xAxisRowViewModel.Name];
                }            
            }
        }
        // The Z row is named the same way but is not entered in newAxisNames, so it never receives
        // a suffix.
        if (ZDataSourceRowViewModel != null && ZDataSourceRowViewModel.IsExistingAxis == false)
        {
            List<string> baseNames = new List<string>();
            foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
            {
                if (item.IsChecked)
                    baseNames.Add(item.Name);
            }

            if (baseNames.Count > 0)
                ZDataSourceRowViewModel.Name = String.Join("/", baseNames);
            else
                ZDataSourceRowViewModel.Name = "Empty X Axis ";
        }

        // The preview first builds the X-side labels. For XY charts, each ticked X item gives one
        // label, tagged with its axis name when there are several X rows. Otherwise, each ticked X
        // item pairs with each ticked Z item whose index has not been ticked on an X row visited
        // so far. Example: X ticks A (index 0) and Z ticks A and B, giving only "A & B".
        SeriesToBeCreated = new ObservableCollection<SeriesItemViewModel>();
        List<string> xAxisSeriesNames = new List<string>();
        HashSet<int> xRelatedIndependent = new HashSet<int>();
        foreach (var xAxisRowViewModel in XDataSourceRowViewModelCollection)
        {
            var xName = xAxisRowViewModel.Name == null ? "X AXIS" : xAxisRowViewModel.Name;
            foreach (var item in xAxisRowViewModel.ItemNamesAndStates)
            {
                if (item.IsChecked)
                {
                    string indParamName = item.Name;
                    xRelatedIndependent.Add(item.Index);
                    if (SeriesModel.SeriesTypeInfos[QuickViewSeriesType].ChartType == ChartModel.ChartTypes.XY)
                    {
                        string onXAxisText = XDataSourceRowViewModelCollection.Count > 1 ? " [on " + xName + "]" : "";
                        xAxisSeriesNames.Add(indParamName + onXAxisText);
                    }
                    else
                    {
                        foreach (var z in ZDataSourceRowViewModel.ItemNamesAndStates)
                        {
                            if (z.IsChecked == false)continue;
                            if (xRelatedIndependent.Contains(z.Index))
                                continue;
                            string zParamName = z.Name;
                            xAxisSeriesNames.Add(indParamName+" & "+zParamName);
                        }
                    }
                }
            }
        }
        // Every X label is crossed with every ticked Y item, so the count equals the number of
        // labels times the number of ticked Y items. The Y axis name is appended only when there
        // are several Y rows. Example: two X labels and three ticked Y items give six entries,
        // each starting ticked with Id 0.
        foreach (var xName in xAxisSeriesNames)
        {
            foreach (var yAxisRowViewModel in YDataSourceRowViewModelCollection)
            {
                var yName = yAxisRowViewModel.Name == null ? "Y AXIS" : yAxisRowViewModel.Name;
                foreach (var item in yAxisRowViewModel.ItemNamesAndStates)
                {
                    if(item.IsChecked == false)continue;
                    string dependentName = item.Name;
                    string onYAxisText = YDataSourceRowViewModelCollection.Count > 1 ? " [on " + yName + "]" : "";
                    string seriesName = dependentName + onYAxisText+" vs. " + xName;
                    SeriesToBeCreated.Add(new SeriesItemViewModel(this)
                    {
                        Checked = true,
                        Id = 0,
                        Text = seriesName
                    });
                }
            }
        }
        // For a new chart, every X row and every Y row must have a ticked item, and at least one
        // preview entry must be ticked. Neither the X/Z repetition check nor the non-uniform check
        // may have fired. Each failed rule adds one tooltip line, and an empty list gives the
        // success text.
        if (IsNewChart)
        {
            bool eachYHasAtLeastOnePriorityTable = true;
            foreach (var yAxisRowViewModel in YDataSourceRowViewModelCollection)
            {
                bool hasAtLeastOnePriority = false;
                foreach (var item in yAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                    {
                        hasAtLeastOnePriority = true;
                        break;
                    }
                }

                if (hasAtLeastOnePriority == false)
                {
                    eachYHasAtLeastOnePriorityTable = false;
                    break;
                }
            }
            bool eachXHasAtLeastOnePriorityTable = true;
            foreach (var xAxisRowViewModel in XDataSourceRowViewModelCollection)
            {
                bool hasAtLeastOnePriority = false;
                foreach (var item in xAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                    {
                        hasAtLeastOnePriority = true;
                        break;
                    }
                }

                if (hasAtLeastOnePriority == false)
                {
                    eachXHasAtLeastOnePriorityTable = false;
                    break;
                }
            }

            bool atLeastOneSeries = false;
            foreach (var seriesInfoViewModel in SeriesToBeCreated)
            {
                if (seriesInfoViewModel.Checked)
                {
                    atLeastOneSeries = true;
                    break;
                }
            }

            StringBuilder missingData = new StringBuilder();
            if (eachXHasAtLeastOnePriorityTable == false)
                missingData.AppendLine("Every X needs at least one value.");
            if (eachYHasAtLeastOnePriorityTable == false)
                missingData.AppendLine("Every Y needs at least one value.");
            if (atLeastOneSeries == false)
                missingData.AppendLine("At least one series must be generated.");
            
            if (sameIndependentPresentSideBySide)
                missingData.AppendLine("The same independent cannot exist on both X and Z.");

            if (nonUniformDataInvolved)
                missingData.AppendLine("This series type can chart only uniform data, one or more X value is not uniform.");
            
            GenerateText = $"Generate {SeriesToBeCreated.Count} series";
            GenerateTooltipHeader = missingData.Length == 0 ? "Generate new chart" : "Cannot generate due to the following";
            GenerateTooltipContent = missingData.Length == 0 ? "A new chart with the specified series will be created." : missingData.ToString();
            OkToGenerate = eachYHasAtLeastOnePriorityTable && eachXHasAtLeastOnePriorityTable && atLeastOneSeries && sameIndependentPresentSideBySide == false && nonUniformDataInvolved == false;
        }
        else
        {
            // For an existing chart, the series type's chart family must match the selected chart.
            // A heatmap is also refused on an XZ chart that already holds a heatmap series. Any
            // chart family other than XY, XZ and XYZ throws InvalidOperationException.
            bool typeCorrespondsToChart;
            var chartType = _mainViewModel.SelectedChart.ChartType;
            switch (SeriesModel.SeriesTypeInfos[QuickViewSeriesType].ChartType)
            {
                case ChartTypes.XY:
                    typeCorrespondsToChart = chartType == ChartTypes.XY;
                    break;
                case ChartTypes.XZ: 
                    typeCorrespondsToChart = chartType == ChartTypes.XZ;
                    if (typeCorrespondsToChart)
                    {
                        if(QuickViewSeriesType == SeriesModel.SeriesTypes.Heatmap)
                        {
                            bool colormapExistsInChart = false;
                            foreach (var seriesViewModel in _mainViewModel.SelectedChartSeriesCollection!)
                            {
                                if (seriesViewModel.SeriesType == SeriesModel.SeriesTypes.Heatmap)
                                {
                                    colormapExistsInChart = true;
                                    break;
                                }
                            }
                            typeCorrespondsToChart = !colormapExistsInChart;
                        }
                    }

                    break;
                case ChartTypes.XYZ:
                    typeCorrespondsToChart = (chartType == ChartTypes.XYZ);
                    break;
                default: throw new InvalidOperationException();
            }
            // These pass as soon as any single Y row (and, below, any single X row) has a ticked
            // item. Unlike new-chart mode, other rows may stay empty.
            bool eachYExistingOrWithLeastOnePriorityTable = false;
            foreach (var yAxisRowViewModel in YDataSourceRowViewModelCollection)
            {
                foreach (var item in yAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                    {
                        eachYExistingOrWithLeastOnePriorityTable = true;
                        break;
                    }
                }
            }
            bool eachXExistingOrWithLeastOnePriorityTable = false;
            foreach (var xAxisRowViewModel in XDataSourceRowViewModelCollection)
            {
                foreach (var item in xAxisRowViewModel.ItemNamesAndStates)
                {
                    if (item.IsChecked)
                    {
                        eachXExistingOrWithLeastOnePriorityTable = true;
                        break;
                    }
                }
            }
            
            bool atLeastOneSeries = false;
            foreach (var seriesInfoViewModel in SeriesToBeCreated)
            {
                if (seriesInfoViewModel.Checked)
                {
                    atLeastOneSeries = true;
                    break;
                }
            }

            StringBuilder missingData = new StringBuilder();
            if (typeCorrespondsToChart == false)
                missingData.AppendLine("The new series type is not compatible with the target chart.");

            if (eachYExistingOrWithLeastOnePriorityTable == false)
                missingData.AppendLine("At least one Y needs at least one value.");
            
            if (eachXExistingOrWithLeastOnePriorityTable == false)
                missingData.AppendLine("At least one X needs at least one value.");

            if (atLeastOneSeries == false)
                missingData.AppendLine("At least one series must be generated.");

            if (sameIndependentPresentSideBySide)
                missingData.AppendLine("The same independent cannot exist on both X and Z.");
            
            if (nonUniformDataInvolved)
                missingData.AppendLine("This series type can chart only uniform data, one or more X value is not uniform.");

            // The same rule list as new-chart mode plus the type match, reported with "Add"
            // wording.
            GenerateText = $"Add {SeriesToBeCreated.Count} series";
            GenerateTooltipHeader = missingData.Length == 0 ? "Add series to selected chart" : "Cannot Add due to the following";
            GenerateTooltipContent = missingData.Length == 0 ? "The specified series will be added to the selected chart." : missingData.ToString();
            OkToGenerate = typeCorrespondsToChart && eachYExistingOrWithLeastOnePriorityTable && eachXExistingOrWithLeastOnePriorityTable && atLeastOneSeries && sameIndependentPresentSideBySide == false && nonUniformDataInvolved == false;
        }
    }
    
    private RelayCommand _generate;
    /// <summary>
    /// CanExecute reads _okToGenerate, so the command's state refreshes only when the OkToGenerate
    /// setter or a preview entry's Checked setter raises CanExecuteChanged.
    /// </summary>
    public RelayCommand Generate => _generate ??= new RelayCommand(GenerateExecute, GenerateCanExecute);

    /// <summary>
    /// Turns each X and Y row into an AxisCreationHelper holding its name and ticked indices; rows
    /// for existing axes also carry their axis key. The ticked Z indices and the bubble-size,
    /// colormap and projection indices, each -1 when unavailable, complete the call. The chart key
    /// is -1 for a new chart or when no chart is selected.
    /// </summary>
    public void GenerateExecute()
    {
        if (_mainViewModel == null)
            return;

        List<AxisCreationHelper> yAxisCreationHelper = new List<AxisCreationHelper>();
        foreach (var yDataSourceRowViewModel in YDataSourceRowViewModelCollection)
        {
            List<int> dependentList = new List<int>();
            foreach (var item in yDataSourceRowViewModel.ItemNamesAndStates)
            {
                if(item.IsChecked)
                    dependentList.Add(item.Index);
            }

            // An existing-axis row must carry a key, because Nullable.Value throws
            // InvalidOperationException when it is empty.
            if (yDataSourceRowViewModel.IsExistingAxis)
                yAxisCreationHelper.Add(new AxisCreationHelper(yDataSourceRowViewModel.Name,
                    dependentList,
                    yDataSourceRowViewModel.ExistingPrimaryAxisKey!.Value));
            else
                yAxisCreationHelper.Add(new AxisCreationHelper(yDataSourceRowViewModel.Name,
                    dependentList));
        }
        
        List<AxisCreationHelper> xAxisCreationHelper = new List<AxisCreationHelper>();
        foreach (var xDataSourceRowViewModel in XDataSourceRowViewModelCollection)
        {
            List<int> independentList = new List<int>();
            foreach (var item in xDataSourceRowViewModel.ItemNamesAndStates)
            {
                if(item.IsChecked)
                    independentList.Add(item.Index);
            }
            //add x creation helper
            if (xDataSourceRowViewModel.IsExistingAxis)
                xAxisCreationHelper.Add(new AxisCreationHelper(xDataSourceRowViewModel.Name,
                    independentList,
                    xDataSourceRowViewModel.ExistingPrimaryAxisKey!.Value));
            else
                xAxisCreationHelper.Add(new AxisCreationHelper(xDataSourceRowViewModel.Name,
                    independentList));
        }

        List<int> independentZList = new List<int>();
        foreach (var item in ZDataSourceRowViewModel.ItemNamesAndStates)
        {
            if(item.IsChecked)
                independentZList.Add(item.Index);
        }
        
        var chart = _mainViewModel.GlobalModel.CreateNewChartOrAddToExistingChart(QuickViewSeriesType, xAxisCreationHelper, yAxisCreationHelper, IsNewChart, IsNewChart || _mainViewModel.SelectedChart == null ? -1 : _mainViewModel.SelectedChart.ChartKey, independentZList, GetSelectedBubbleSizeDataSource(), UseColormap, GetSelectedColormapDataSource(), UseProjection, GetSelectedProjectionDataSource());
        // A new chart is registered with the main view model and selected. Otherwise, the selected
        // chart's view, its change notifications and the explorer tree are refreshed after the
        // model change.
        if (IsNewChart && chart != null)
        {
            if (_mainViewModel != null && _mainViewModel.GlobalModel != null)
            {
                _mainViewModel.GlobalAddNewChart(chart);
                _mainViewModel.SelectedChart = chart;
            }
        }
        else
        {
           _mainViewModel?.SelectedChartBaseViewModel?.BaseCoreUpdateAll();
           _mainViewModel?.SelectedChartRaiseAllChanged();
           _mainViewModel?.GlobalExplorerViewModel?.BuildTree();
        }
    }

    public bool GenerateCanExecute()
    {
        return _okToGenerate;
    }

    /// <summary>
    /// True only while BuildData is filling the rows.
    /// </summary>
    private bool _buildingData;
    /// <summary>
    /// One preview line in SeriesToBeCreated. It keeps its owner so that ticking or unticking can
    /// make the owner's Generate command re-query CanExecute.
    /// </summary>
    public class SeriesItemViewModel : ViewModelBase
    {
        private int _id;
        private bool _checked;
        private string _text;
        private QuickAddViewModel QuickAddViewModel { get; }

        public SeriesItemViewModel(QuickAddViewModel quickAddViewModel)
        {
            QuickAddViewModel = quickAddViewModel;
        }

        public int Id
        {
            get => _id;
            set
            {
                if (_id != value)
                {
                    _id = value;
                    RaisePropertyChanged(nameof(Id));
                }
            }
        }

        /// <summary>
        /// Only an actual change notifies bindings and makes Generate re-query its CanExecute.
        /// </summary>
        public bool Checked
        {
            get => _checked;
            set
            {
                if (_checked != value)
                {
                    _checked = value;
                    RaisePropertyChanged(nameof(Checked));
                    QuickAddViewModel.Generate?.RaiseCanExecuteChanged();
                }
            }
        }

        public string Text
        {
            get => _text;
            set
            {
                if (_text != value)
                {
                    _text = value;
                    RaisePropertyChanged(nameof(Text));
                }
            }
        }
    }

    /// <summary>
    /// Source of the global name lists, the selected chart and the model. It is null when the
    /// parameterless constructor is used.
    /// </summary>
    private readonly MainViewModel _mainViewModel;

}
