/*
 * Abstract base view model for a chart hosted as a DevExpress document. It turns a ChartModel,
 * backed by a ParametricStudyModel, into axis and series view models. Those view models are stored
 * in dictionaries keyed by the model keys, and derived chart types supply the concrete
 * construction through abstract hooks. A full redraw clears the dictionaries, rebuilds chart-level
 * properties, then axes, then series, then type-specific data and colormap legends, and resets
 * zoom last. Data refreshes are driven by a list holding one selected index per independent
 * collection. Projection series repeat the data update while sweeping one position of that list.
 * Every bindable property raises a change notification only when its value actually changes.
 */
using DevExpress.Mvvm;
using ParametricDataDotNetStandard.Model;
using SciChart.Charting.ChartModifiers;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Model.ChartSeries.Core;
using SciChart.Charting3D.Model;
using SciChart.Charting3D.Model.ChartSeries;
using SciChart.Charting3D.Visuals.Axes;
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;
using System.Windows.Media.Imaging;
using Viewer.Generic;
using System.Collections.ObjectModel;
using Viewer.Generic.ChartLibrary;
using _3D = SciChart.Charting3D.Visuals.RenderableSeries;
using ChartLibrary = Viewer.Generic.ChartLibrary;

namespace Viewer.ViewModel
{
    /// <summary>
    /// Derived classes build the type-specific axis, series and slicer view models; this base fixes
    /// the order in which those hooks are called. Closing the document removes the chart's entry
    /// from the study's ChartData.
    /// </summary>
    internal abstract class ChartBaseViewModel : ViewModelBase, IDocumentContent
    {
        // Base references
        protected readonly ChartModel _chartModel;
        /// <summary>
        /// Supplies the raw data (independent and dependent names and the independent values), the
        /// app settings read at construction, and the ChartData collection that OnClose edits.
        /// </summary>
        protected readonly ParametricStudyModel _parametricStudyModel;
        /// <summary>
        /// Position i holds the selected index into independent collection i, as used by the title
        /// builder. The list is always stored as a copy made with ToList, so later edits to the
        /// caller's list never reach this chart.
        /// </summary>
        protected List<int> _currentIndices;

        // Base Chart Declarations
        protected readonly Dictionary<int, AxisCoreViewModel> _axisModelKeyToViewModel;
        /// <summary>
        /// Keyed by SeriesKey. The redraw, colour and data loops all iterate these keys. Each value
        /// must be a 2D IRenderableSeriesViewModel or a 3D IRenderableSeries3DViewModel, or
        /// BaseCoreRedrawSurface throws.
        /// </summary>
        protected readonly Dictionary<int, BaseSciChartElementViewModel> _seriesModelKeyToPrimaryViewModel;
        /// <summary>
        /// Entry i of each list receives the data computed with the projection index set to i. Each
        /// list must therefore hold at least BaseSeriesProjectionCount items, or the loop in
        /// BaseSeriesUpdateProjectionData runs past its end.
        /// </summary>
        protected readonly Dictionary<int, List<BaseSciChartElementViewModel>> _seriesModelKeyToProjectionViewModels; // These are also renderable or drawable line series with custom data as described in the key

        // Base Chart Properties
        private ObservableCollection<GradientLegendViewModel> _baseChartGradientLegends;
        /// <summary>
        /// Driven by ChartIsSelected: 3 when the chart is selected, 0 otherwise.
        /// </summary>
        private float _borderThickness;
        private bool _chartIsSelected;
        /// <summary>
        /// Reset to an empty string on construction and on BaseCoreClearAll. It holds the displayed
        /// title, which may carry the independents suffix.
        /// </summary>
        protected string _baseChartTitle;
        private float _baseChartTitleFontSize;
        private bool _baseChartTitleVisible;
        private bool _baseChartShowCrosshair;
        private bool _baseChartShowRollover;
        private bool _baseChartLegendVisible;
        private bool _baseChartLegendInsideChart;
        private Orientation _baseChartLegendOrientation;
        private LegendPlacement _baseChartLegendPosition;
        private VerticalAlignment _baseChartLegendVerticalAlignment;
        private HorizontalAlignment _baseChartLegendHorizontalAlignment;
        private bool _baseChartLegendCheckboxesVisible;

        // Abtract interface for implementation in derivatives
        public abstract void SeriesUpdatePrimaryColor(int targetSeriesKey);
        public abstract void SeriesUpdatePrimaryMarker(int targetSeriesKey);
        private protected abstract void SeriesUpdatePrimary(int targetSeriesKey);
        private protected abstract void SeriesCreatePrimaryViewModel(int targetSeriesKey);
        public abstract void SeriesUpdateProjection(int targetSeriesKey);
        public abstract void SeriesCreateProjectionViewModels(int targetSeriesKey);
        public abstract void SeriesDeleteProjectionViewModels(int targetSeriesKey);
        private protected abstract void AxisUpdate(int targetAxisKey);
        private protected abstract void AxisCreateNewLinear(AxisModel axisModel);
        private protected abstract void AxisCreateNewLog(AxisModel axisModel);
        public abstract void UpdateAxisLogBase(int targetAxisKey);
        public abstract void SlicerUpdateVisibility(bool isDependent, int targetDataSourceIndex);
        public abstract void SlicerUpdateAllColors();
        private protected abstract void SlicerUpdateAllPositions();
        public abstract void ClearTypeSpecificData();
        public abstract void UpdateTypeSpecificData();
        /// <summary>
        /// For projections the key passed is still the primary series key. Only the target view
        /// model and the index list differ from the primary call.
        /// </summary>
        private protected abstract void UpdateDataInternal(int targetSeriesKeyPrimary, List<int> localIndicies, BaseSciChartElementViewModel baseViewModel);

        // DevExpress Required Members
        public IDocumentOwner DocumentOwner { get; set; }
        /// <summary>
        /// Read from the model, not from BaseChartTitle, so the document caption never includes the
        /// independents suffix.
        /// </summary>
        public object Title => _chartModel.Title;
        /// <summary>
        /// The cancel arguments are left untouched, so closing always proceeds and always drops
        /// this chart from ChartData by its ChartKey.
        /// </summary>
        public void OnClose(CancelEventArgs e) => _parametricStudyModel.ChartData.Remove(_chartModel.ChartKey);
        public void OnDestroy()
        {
        }

        // Base Definitions
        public bool UseDarkMode { get; set; }
        public BitmapSource Image { get; set; }
        public ObservableCollection<GradientLegendViewModel> BaseChartGradientLegends { get => _baseChartGradientLegends; set { _baseChartGradientLegends = value; RaisePropertyChanged(nameof(BaseChartGradientLegends)); } }

        /// <summary>
        /// Builds a new legend collection from scratch on every call. Series that no longer qualify
        /// simply drop out, with no need to remove them one by one.
        /// </summary>
        public void UpdateColormapLegends()
        {
            ObservableCollection<GradientLegendViewModel> legends = new ObservableCollection<GradientLegendViewModel>();
            foreach (SeriesModel seriesModel in _chartModel.Series.Values)
            {
                // A gradient legend only appears for colormap-coloured series that ask for one. The
                // collection is rebuilt and replaced in full, so the property change fires once.
                if (seriesModel.ColormapShowLegend && seriesModel.ColorSource == SeriesModel.ColorSources.Colormap)
                {
                    GradientLegendViewModel newVM = new GradientLegendViewModel();
                    newVM.SeriesTitle = seriesModel.Title;
                    newVM.Colormap = seriesModel.Colormap;
                    newVM.MinimumValue = seriesModel.ColormapMinValue;
                    newVM.MaximumValue = seriesModel.ColormapMaxValue;

                    string sourceName;
                    // The flag picks which name list ColormapDataSourceIndex points into. For
                    // example, true with index 1 reads IndependentCollectionNames[1], while false
                    // reads DependentParameterNames[1]. An index outside the chosen list throws.
                    if (seriesModel.ColormapSourceIsIndependent)
                    {
                        sourceName = _parametricStudyModel.RawData.IndependentCollectionNames[seriesModel.ColormapDataSourceIndex];
                    }
                    else
                    {
                        sourceName = _parametricStudyModel.RawData.DependentParameterNames[seriesModel.ColormapDataSourceIndex];
                    }
                    newVM.DataSourceName = sourceName;

                    legends.Add(newVM);
                }
            }
            BaseChartGradientLegends = legends;
        }

        // Base derivative constructor
        protected ChartBaseViewModel(ChartModel chartModel, ParametricStudyModel parametricStudyModel, List<int> currentIndices)
        {
            // The derived constructor body runs after this one, so the three dictionaries exist
            // before any derived setup code touches them.
            _chartModel = chartModel;
            _parametricStudyModel = parametricStudyModel;
            _currentIndices = currentIndices.ToList();
            _baseChartTitle = "";

            _axisModelKeyToViewModel = new();
            _seriesModelKeyToPrimaryViewModel = new();
            _seriesModelKeyToProjectionViewModels = new();

            // Read only once here. Later changes to the app setting reach this chart only if
            // UseDarkMode is assigned again.
            UseDarkMode = _parametricStudyModel.AppSettings.UseDarkMode;
        }

        // Base thread control commands
        public delegate void BaseCoreGetImageEventArgs();
        public event BaseCoreGetImageEventArgs BaseCoreGetImageEvent;
        /// <summary>
        /// Nothing happens when no handler is attached, because of the null-conditional invoke.
        /// </summary>
        public void BaseCoreGetImageExecute() => BaseCoreGetImageEvent?.Invoke();

        // Base Chart Generation
        public void BaseCoreFullRedraw()
        {
            // Clearing the dictionaries first makes BaseAxisCreateNewOrUpdate find no keys, so
            // every axis and series view model is recreated. Zoom is reset last because
            // AxisUpdateVisibleRange indexes axis view models that only exist after the rebuild.
            BaseCoreClearAll();
            ClearTypeSpecificData();
            BaseCoreUpdateAll();
            BaseChartUpdateResetZoom();
        }

        /// <summary>
        /// Clears only the base dictionaries and the title. State held by derived classes is
        /// cleared separately through ClearTypeSpecificData.
        /// </summary>
        public void BaseCoreClearAll()
        {
            _seriesModelKeyToPrimaryViewModel.Clear();
            _seriesModelKeyToProjectionViewModels.Clear();
            _axisModelKeyToViewModel.Clear();
            _baseChartTitle = "";
        }

        public void BaseCoreUpdateAll()
        {
            // Chart-level properties come first, then axes and series, then type-specific data.
            // Colormap legends are rebuilt last from the current series models.
            BaseChartFullUpdate();
            BaseCoreUpdateAxesAndSeries();
            UpdateTypeSpecificData();
            UpdateColormapLegends();
        }

        /// <summary>
        /// Calls InvalidateParentSurface with RangeMode.None once per primary series, forcing a
        /// repaint without changing axis ranges. Projection view models are not visited, and with
        /// no primary series nothing happens.
        /// </summary>
        public void BaseCoreRedrawSurface()
        {
            foreach(int targetSeriesKey in _seriesModelKeyToPrimaryViewModel.Keys)
            {
                if(_seriesModelKeyToPrimaryViewModel[targetSeriesKey] is IRenderableSeriesViewModel asRenderable)
                {
                    asRenderable.DataSeries.InvalidateParentSurface(SciChart.Charting.Model.DataSeries.RangeMode.None);
                }
                else if(_seriesModelKeyToPrimaryViewModel[targetSeriesKey] is _3D.IRenderableSeries3DViewModel as3dModel)
                {
                    ((DataSeries3D)as3dModel.DataSeries).InvalidateParentSurface(SciChart.Charting.Model.DataSeries.RangeMode.None);
                }
                else
                {
                    // Reached for any primary view model that is neither a 2D nor a 3D renderable
                    // series.
                    throw new InvalidOperationException();
                }
            }
        }

        public void BaseCoreUpdateAxesAndSeries()
        {            
            foreach (KeyValuePair<int, AxisModel> kvp in _chartModel.Axes)
            {
                // Skip the axisModel if wrong type of chartModel
                if (_chartModel.ChartType == ChartModel.ChartTypes.XZ && kvp.Value.AxisType == AxisModel.AxisTypes.Y)
                {
                    continue;
                }
                else
                {
                    BaseAxisCreateNewOrUpdate(kvp.Value);
                }
            }
            foreach (SeriesModel seriesModel in _chartModel.Series.Values)
            {
                // The primary series is updated before its projections for each series model.
                SeriesUpdatePrimary(seriesModel.SeriesKey);
                SeriesUpdateProjection(seriesModel.SeriesKey);
            }
        }

        public void BaseCoreUpdateAllColors()
        {
            // With no study model, colours are left unchanged.
            if (_parametricStudyModel == null)
                return;

            // Series tab settings updates
            foreach(int targetSeriesKey in _seriesModelKeyToPrimaryViewModel.Keys)
            {
                // Only series that already have a primary view model are recoloured. Series
                // present in the model but not yet built are skipped.
                SeriesUpdatePrimaryColor(targetSeriesKey);
            }
            // Slicer tab settings updates
            SlicerUpdateAllColors();
        }

        public void BaseCoreUpdateAllData(List<int> currentIndices)
        {
            // The copy is stored before the loop because BaseSeriesUpdatePrimaryData reads
            // _currentIndices rather than the argument.
            _currentIndices = currentIndices.ToList();
            
            foreach(int targetSeriesKey in _seriesModelKeyToPrimaryViewModel.Keys)
            {
                // Each call also refreshes that series' projections, through
                // BaseSeriesUpdatePrimaryData.
                BaseSeriesUpdatePrimaryData(targetSeriesKey);
            }
            SlicerUpdateAllPositions();
            // Receives the caller's list, which holds the same values as the copy just stored.
            BaseChartUpdateShowIndependentsInTitle(currentIndices);
        }

        // Base Chart Properties
        public float BorderThickness { get => _borderThickness; set { if (_borderThickness != value) { _borderThickness = value; RaisePropertyChanged(nameof(BorderThickness)); } } }
        public bool ChartIsSelected
        {
            get => _chartIsSelected;
            set
            {
                if (_chartIsSelected != value)
                {
                    // BorderThickness is set before the field, so its change notification fires
                    // first. Selecting gives 3, deselecting gives 0.
                    BorderThickness = value ? 3 : 0;
                    _chartIsSelected = value;
                    RaisePropertyChanged(nameof(ChartIsSelected));
                }
            }
        }

        // Base Chart Properties - General
        public void BaseChartUpdateResetZoom()
        {
            // The model's visible ranges are first reset to the data extents for all axes, then
            // copied into each axis view model.
            _parametricStudyModel.SetChartAllAxesVisibleRangesToDataExtents(_chartModel, true, true);

            foreach (int targetAxisKey in _chartModel.Axes.Keys)
            {
                // An XZ chart has no view model for its Y axis, so indexing the dictionary for
                // that key would throw.
                if (_chartModel.ChartType == ChartModel.ChartTypes.XZ && _chartModel.Axes[targetAxisKey].AxisType == AxisModel.AxisTypes.Y)
                    continue; // Skip the Y axis for 3D charts

                AxisUpdateVisibleRange(targetAxisKey);
            }
        }

        public void BaseChartFullUpdate()
        {
            // With no indices, every chart-level property keeps its previous value.
            if (_currentIndices == null)
                return;

            BaseChartUpdateShowIndependentsInTitle(_currentIndices);
            BaseChartTitleFontSize = _chartModel.TitleFontSize;
            BaseChartTitleVisible = _chartModel.ShowTitle;
            BaseChartShowCrosshair = _chartModel.ShowCrosshair;
            // Rollover is forced off for every chart type other than XY, whatever ShowRollover
            // holds.
            BaseChartShowRollover = ((_chartModel.ChartType == ChartModel.ChartTypes.XY) && _chartModel.ShowRollover);
            BaseChartLegendVisible = _chartModel.LegendData.Show;
            BaseChartLegendCheckboxesVisible = _chartModel.LegendData.ShowChecks;
            BaseChartUpdateLegendPositioning();
        }

        public void BaseChartUpdateShowIndependentsInTitle(List<int> indices)
        {
            // Appends one "Name=value" pair per entry in indices. Each value is the selected entry
            // of the first inner list of that independent collection. indices may not be longer
            // than the independent collection list, or the lookup throws.
            if (_chartModel.LegendData.ShowIndependents)
            {
                List<string> strings = new List<string>();
                for (int i = 0; i < indices.Count; i++)
                {
                    // The format always shows a sign, two decimals and a two-digit exponent. For
                    // example, names A and B with indices [2,0], where IndependentData[0][0][2] is
                    // 1234.5 and IndependentData[1][0][0] is -0.05, give "A=+1.23E+03;
                    // B=-5.00E-02".
                    strings.Add(_parametricStudyModel.RawData.IndependentCollectionNames[i] + "=" + _parametricStudyModel.RawData.IndependentData[i][0][indices[i]].ToString("+0.00E+00;-0.00E+00"));
                }
                // The result has the form "Title\r\n[A=+1.23E+03; B=-5.00E-02]", which puts the
                // suffix on a second line.
                BaseChartTitle = _chartModel.Title + "\r\n[" + String.Join("; ", strings) + "]";
            }
            else
            {
                BaseChartTitle = _chartModel.Title;
            }
        }

        // Base Chart Properties - Points
        public string BaseChartTitle { get => _baseChartTitle; set { if (_baseChartTitle != value) { _baseChartTitle = value; RaisePropertyChanged(nameof(BaseChartTitle)); } } }

        public float BaseChartTitleFontSize
        {
            get => _baseChartTitleFontSize;
            set
            {
                if (_baseChartTitleFontSize != value)
                {
                    _baseChartTitleFontSize = value;
                    RaisePropertyChanged(nameof(BaseChartTitleFontSize));
                }
            }
        }

        public bool BaseChartTitleVisible
        {
            get => _baseChartTitleVisible;
            set
            {
                if (_baseChartTitleVisible != value)
                {
                    _baseChartTitleVisible = value;
                    RaisePropertyChanged(nameof(BaseChartTitleVisible));
                }
            }
        }

        public bool BaseChartShowCrosshair
        {
            get => _baseChartShowCrosshair;
            set { if (_baseChartShowCrosshair != value) { _baseChartShowCrosshair = value; RaisePropertyChanged(nameof(BaseChartShowCrosshair)); } }
        }

        public bool BaseChartShowRollover
        {
            get => _baseChartShowRollover;
            set { if (_baseChartShowRollover != value) { _baseChartShowRollover = value; RaisePropertyChanged(nameof(BaseChartShowRollover)); } }
        }

        public bool BaseChartLegendVisible
        {
            get => _baseChartLegendVisible;
            set { if (_baseChartLegendVisible != value) { _baseChartLegendVisible = value; RaisePropertyChanged(nameof(BaseChartLegendVisible)); } }
        }

        public bool BaseChartLegendInsideChart
        {
            get => _baseChartLegendInsideChart;
            set { if (_baseChartLegendInsideChart != value) { _baseChartLegendInsideChart = value; RaisePropertyChanged(nameof(BaseChartLegendInsideChart)); } }
        }

        public void BaseChartUpdateLegendPositioning()
        {
            // This sets all the positional values for the position of the legend. Shockingly this requires alot of cartesian logic
            switch (_chartModel.LegendData.Location)
            {
                case LegendModel.Locations.Top:
                    BaseChartLegendOrientation = Orientation.Horizontal;
                    // Inside the chart, the alignments point toward the chosen edge or corner.
                    // Outside, they are mirrored toward the plot. For example, Right outside uses
                    // HorizontalAlignment.Left, and Top outside uses VerticalAlignment.Bottom.
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Center;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.Top;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Center;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    break;
                case LegendModel.Locations.Right:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Center;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.Right;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Center;
                    }
                    break;
                case LegendModel.Locations.TopLeft:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.TopLeft;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    break;
                case LegendModel.Locations.BottomLeft:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.BottomLeft;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    break;
                case LegendModel.Locations.BottomRight:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.BottomRight;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    break;
                case LegendModel.Locations.TopRight:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.TopRight;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    break;
                case LegendModel.Locations.Left:
                    BaseChartLegendOrientation = Orientation.Vertical;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Left;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Center;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.Left;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Right;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Center;
                    }
                    break;
                case LegendModel.Locations.Bottom:
                    BaseChartLegendOrientation = Orientation.Horizontal;
                    if (_chartModel.LegendData.InsideChart)
                    {
                        BaseChartLegendPosition = LegendPlacement.Inside;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Center;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Bottom;
                    }
                    else
                    {
                        BaseChartLegendPosition = LegendPlacement.Bottom;
                        BaseChartLegendHorizontalAlignment = HorizontalAlignment.Center;
                        BaseChartLegendVerticalAlignment = VerticalAlignment.Top;
                    }
                    break;
            }
        }

        public Orientation BaseChartLegendOrientation { get => _baseChartLegendOrientation; set { if (_baseChartLegendOrientation != value) { _baseChartLegendOrientation = value; RaisePropertyChanged(nameof(BaseChartLegendOrientation)); } } }

        public LegendPlacement BaseChartLegendPosition { get => _baseChartLegendPosition; set { if (_baseChartLegendPosition != value) { _baseChartLegendPosition = value; RaisePropertyChanged(nameof(BaseChartLegendPosition)); } } }

        public VerticalAlignment BaseChartLegendVerticalAlignment { get => _baseChartLegendVerticalAlignment; set { if (_baseChartLegendVerticalAlignment != value) { _baseChartLegendVerticalAlignment = value; RaisePropertyChanged(nameof(BaseChartLegendVerticalAlignment)); } } }

        public HorizontalAlignment BaseChartLegendHorizontalAlignment { get => _baseChartLegendHorizontalAlignment; set { if (_baseChartLegendHorizontalAlignment != value) { _baseChartLegendHorizontalAlignment = value; RaisePropertyChanged(nameof(BaseChartLegendHorizontalAlignment)); } } }

        public bool BaseChartLegendCheckboxesVisible
        {
            get => _baseChartLegendCheckboxesVisible;
            set
            {
                if (_baseChartLegendCheckboxesVisible != value)
                {
                    _baseChartLegendCheckboxesVisible = value;

                    RaisePropertyChanged(nameof(BaseChartLegendCheckboxesVisible));
                }
            }
        }

        // Base Axis Properties
        protected void BaseAxisCreateNewOrUpdate(AxisModel axisModel)
        {
            // Linear or log scale is chosen only when the axis is created. Toggling UseLogScale on
            // an axis that already has a view model does not rebuild it here. That takes clearing
            // the dictionary first, as BaseCoreFullRedraw does.
            if (!_axisModelKeyToViewModel.ContainsKey(axisModel.AxisKey))
            {
                if (axisModel.UseLogScale)
                {
                    AxisCreateNewLog(axisModel);
                }
                else
                {
                    AxisCreateNewLinear(axisModel);
                }
            }
            // Runs for new and existing axes alike, so a freshly created axis receives every model
            // setting at once.
            BaseAxisUpdate(axisModel.AxisKey);
        }

        public void BaseAxisUpdate(int targetAxisKey)
        {
            // Copies each shared setting from the axis model into its view model, then runs the
            // derived AxisUpdate, then repaints every primary series. The key must exist in both
            // the model's axes and the view model dictionary.
            ChartLibrary.AxisCoreLibrary.SetTitle             (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetFontSize          (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetAutoRange         (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetBandVisibility    (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetFlipCoordinates   (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetTickLabelFormat   (_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetMajorGridLineVisibility(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetAutomaticGridlineSpacing(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            ChartLibrary.AxisCoreLibrary.SetMajorGridLineSpacing(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

            AxisUpdate(targetAxisKey);
            BaseCoreRedrawSurface();
        }

        /// <summary>
        /// The single-setting updaters below each apply one AxisCoreLibrary setter. Unlike
        /// BaseAxisUpdate, they do not repaint the surface.
        /// </summary>
        public void UpdateAxisTitle(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetTitle(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        public void UpdateAxisAutoRange(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetAutoRange(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
        public void UpdateAxisGridBands(int targetAxisKey)
        {
            ChartLibrary.AxisCoreLibrary.SetBandVisibility(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
        }

        public void UpdateAxisReverseOrder(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetFlipCoordinates(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        public void UpdateAxisTickLabelFormatting(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetTickLabelFormat(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        /// <summary>
        /// Takes the range stored on the model, which BaseChartUpdateResetZoom first resets to the
        /// data extents.
        /// </summary>
        public void AxisUpdateVisibleRange(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetVisibleRange(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        // Grid Properties
        public delegate void ModifyAxisGridlineStyleEventArgs(AxisModel.AxisTypes axisType, bool isMajor, int axisKey, double thickness, bool useDefaultColor, System.Windows.Media.Color color);
        /// <summary>
        /// Raised by the major and minor style methods, with isMajor set to true or false. The view
        /// applies the style, and when nothing is subscribed the call does nothing.
        /// </summary>
        public event ModifyAxisGridlineStyleEventArgs ModifyAxisGridlineStyle;
        public void UpdateAxisMajorGridlineVisibility(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetMajorGridLineVisibility(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        /// <summary>
        /// Unlike its neighbours, this updater repaints all series after applying the setting.
        /// </summary>
        public void UpdateAxisAutomaticGridlineSpacing(int targetAxisKey)
        {
            ChartLibrary.AxisCoreLibrary.SetAutomaticGridlineSpacing(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]); // Must come first
            BaseCoreRedrawSurface();
        }

        public void UpdateAxisMajorGridlineSpacing(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetMajorGridLineSpacing(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        public void UpdateAxisMajorGridlineStyle(int targetAxisKey)
        {
            AxisModel axisModel = _chartModel.Axes[targetAxisKey];
            // The custom colour is converted with ToMediaColor and sent along with the use-default
            // flag. The handler decides which of the two takes effect.
            ModifyAxisGridlineStyle?.Invoke(axisModel.AxisType, true, targetAxisKey, axisModel.MajorGridlineWeight, axisModel.MajorGridlineUseDefaultColor, axisModel.MajorGridlineCustomColor.ToMediaColor());
        }

        public void AxisUpdateMinorGridlineVisiblity(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetMinorGridLineVisibility(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        public void UpdateAxisMinorGridlineSpacing(int targetAxisKey) => ChartLibrary.AxisCoreLibrary.SetMinorGridLineSpacing(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);

        public void UpdateAxisMinorGridlineStyle(int targetAxisKey)
        {
            AxisModel axisModel = _chartModel.Axes[targetAxisKey];
            ModifyAxisGridlineStyle?.Invoke(axisModel.AxisType, false, targetAxisKey, axisModel.MinorGridlineWeight, axisModel.MinorGridlineUseDefaultColor, axisModel.MinorGridlineCustomColor.ToMediaColor());
        }

        // Series Properties - Primary
        public void BaseSeriesUpdatePrimaryData(int targetSeriesKey)
        {
            // Skips both the primary and the projection updates when no indices are set.
            if (_currentIndices == null)
                return;

            // Throws KeyNotFoundException if the series has no primary view model yet.
            UpdateDataInternal(targetSeriesKey, _currentIndices, _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            BaseSeriesUpdateProjectionData(targetSeriesKey); // This is done automatically
        }


        // Series Properties - Projections
        public void BaseSeriesUpdateProjectionData(int targetSeriesKey)
        {
            List<BaseSciChartElementViewModel> viewModels;
            // Returns when projection is off, or when no projection list has been built for this
            // series yet.
            if (!(_chartModel.Series[targetSeriesKey].UseProjection && _seriesModelKeyToProjectionViewModels.TryGetValue(targetSeriesKey, out viewModels)))
                return;

            // Deep Copy
            var copyIndices = _currentIndices.ToList();
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                // With indices [3,5,1], ProjectionDataSourceIndex 1 and a count of 4, view models
                // 0 to 3 receive [3,0,1], [3,1,1], [3,2,1] and [3,3,1].
                copyIndices[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex] = i; // Modify
                UpdateDataInternal(targetSeriesKey, copyIndices, viewModels[i]); // Update
            }
        }
        /// <summary>
        /// Returns the number of values in the first inner list of the projection's independent
        /// collection, or 0 when projection is off.
        /// </summary>
        private protected int BaseSeriesProjectionCount(int targetSeriesKey) => _chartModel.Series[targetSeriesKey].UseProjection ? _parametricStudyModel.RawData.IndependentData[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex][0].Count : 0;
        
        public void UpdateSeriesProjectionDataSource(int targetSeriesKey)
        {
            // The old projection view models are deleted and rebuilt for the current data source,
            // and only then filled with data.
            SeriesDeleteProjectionViewModels(targetSeriesKey);
            SeriesCreateProjectionViewModels(targetSeriesKey);
            SeriesUpdateProjection(targetSeriesKey);
        }
    }
}
