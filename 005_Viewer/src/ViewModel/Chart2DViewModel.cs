/*
 * Keeps a 2D SciChart chart in step with a chart model and a parametric study by holding
 * observable collections of axis, series and annotation view models for the view to bind to. Model
 * keys map to view models through dictionaries: inherited ones for axes, primary series and
 * projections, and local ones for max/min bands, axis zero lines and slicers. Each Update method
 * finds the view model by key and reapplies one setting through Axis2DLibrary, Series2DLibrary or
 * AnnotationLibrary. A series can own a primary renderable, one renderable per step of a projected
 * independent variable, and an optional max/min band, and most styling changes are pushed to all
 * of them. Slicers are foreground/background line pairs keyed by data source index and axis key,
 * and updates reach them by matching the index and whether the axis is dependent (Y or Z).
 */
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting.Visuals.Axes;
using SciChart.Data.Model;
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.Linq;
using Viewer.Generic;
using Viewer.Generic.ChartLibrary;
using ChartLibrary = Viewer.Generic.ChartLibrary;

namespace Viewer.ViewModel
{
    /// <summary>
    /// Reads and fills inherited state, including _chartModel, _parametricStudyModel,
    /// _currentIndices and the key maps for axes, primary series and projection series, through the
    /// overrides below.
    /// </summary>
    internal class Chart2DViewModel : ChartBaseViewModel
    {
        /// <summary>
        /// Builds every collection and dictionary first, then runs the base full update and the
        /// zoom reset. The members those routines can reach write into these collections, so they
        /// must already exist.
        /// </summary>
        public Chart2DViewModel(ParametricDataDotNetStandard.Model.ChartModel chartModel, ParametricDataDotNetStandard.Model.ParametricStudyModel parametricStudyModel, List<int> currentIndices) : base(chartModel, parametricStudyModel, currentIndices)
        {

            RenderableSeriesViewModels = new ObservableCollection<IRenderableSeriesViewModel>();
            XAxisViewModels = new ObservableCollection<NumericAxisViewModel>();
            YAxisViewModels = new ObservableCollection<NumericAxisViewModel>();
            Annotations = new ObservableCollection<IAnnotationViewModel>();
            _seriesModelKeyToBandViewModel = new Dictionary<int, BandRenderableSeriesViewModel>();
            _axisModelKeyToAxisZeroHighlight = new Dictionary<int, LineAnnotationViewModel>();
            _foregroundSlicers = new Dictionary<(int, int), LineAnnotationWithLabelsBaseViewModel>();
            _backgroundSlicers = new Dictionary<(int, int), LineAnnotationWithLabelsBaseViewModel>();

            // The full update runs before the zoom reset, so the reset sees the axes and series
            // that the update has just built.
            BaseCoreUpdateAll();

            BaseChartUpdateResetZoom();
        }
        public ObservableCollection<IRenderableSeriesViewModel> RenderableSeriesViewModels { get; set; }

        public ObservableCollection<NumericAxisViewModel> XAxisViewModels { get; set; }

        public ObservableCollection<NumericAxisViewModel> YAxisViewModels { get; set; }

        public ObservableCollection<IAnnotationViewModel> Annotations { get; set; }

        /// <summary>
        /// Series key to its max/min band renderable, with at most one band per series. Each band
        /// here is also in RenderableSeriesViewModels while the series shows its band.
        /// </summary>
        private readonly Dictionary<int, BandRenderableSeriesViewModel> _seriesModelKeyToBandViewModel;
        /// <summary>
        /// Axis key to the zero-line annotation for that axis. Each entry is added to Annotations
        /// when it is created, and CreateOrUpdateAxisZeroLine uses this map to avoid making a
        /// second line.
        /// </summary>
        private readonly Dictionary<int, LineAnnotationViewModel> _axisModelKeyToAxisZeroHighlight;

        /// <summary>
        /// Slicer line pairs keyed by (data source index, axis key). CreateSlicer always adds to
        /// both maps together and every Clear call clears both, so the two key sets stay equal and
        /// code that walks the foreground keys can index the background map with the same key.
        /// </summary>
        private readonly Dictionary<(int dataSourceIndex, int axisKey), LineAnnotationWithLabelsBaseViewModel> _foregroundSlicers;
        private readonly Dictionary<(int dataSourceIndex, int axisKey), LineAnnotationWithLabelsBaseViewModel> _backgroundSlicers;

        /// <summary>
        /// Replaces the four public collections with new instances instead of clearing them. Their
        /// setters raise no notification, so bindings see the new instances only after
        /// UpdateTypeSpecificData or CoreRedrawAnnotations raises PropertyChanged. The private maps
        /// are readonly and are emptied in place.
        /// </summary>
        public override void ClearTypeSpecificData()
        {
            RenderableSeriesViewModels = new ObservableCollection<IRenderableSeriesViewModel>();
            XAxisViewModels = new ObservableCollection<NumericAxisViewModel>();
            YAxisViewModels = new ObservableCollection<NumericAxisViewModel>();
            Annotations = new ObservableCollection<IAnnotationViewModel>();
            _seriesModelKeyToBandViewModel.Clear();
            _axisModelKeyToAxisZeroHighlight.Clear();
            _foregroundSlicers.Clear();
            _backgroundSlicers.Clear();
        }

        /// <summary>
        /// Rebuilds annotations first, which also raises Annotations, and then notifies the series
        /// and axis collections so that bindings pick up instances swapped in by
        /// ClearTypeSpecificData.
        /// </summary>
        public override void UpdateTypeSpecificData()
        {
            CoreRedrawAnnotations();

            RaisePropertyChanged(nameof(RenderableSeriesViewModels));
            RaisePropertyChanged(nameof(XAxisViewModels));
            RaisePropertyChanged(nameof(YAxisViewModels));
        }

        #region Charting

        #region Annotations

        /// <summary>
        /// Rebuilds every slicer and zero line from the chart model. The maps are emptied first, so
        /// CreateSlicer and CreateOrUpdateAxisZeroLine treat each key as new and make fresh
        /// annotation objects.
        /// </summary>
        public void CoreRedrawAnnotations()
        {
            _axisModelKeyToAxisZeroHighlight.Clear();
            _foregroundSlicers.Clear();
            _backgroundSlicers.Clear();

            // Slicers must come before zero lines. ClearAndAddSlicers empties Annotations
            // entirely, so if zero lines were built first they would be wiped from Annotations
            // while still held in the map, and they would never be added again.
            CreateSlicers();
            CreateAxisZeroLines();

            // Redraws once after both passes, then tells the view that Annotations has changed.
            BaseCoreRedrawSurface();

            RaisePropertyChanged(nameof(Annotations));
        }




        #endregion

        #region Slicers
        /// <summary>
        /// Walks every slicer key and recolours by data source index and dependency. Because
        /// UpdateSlicerStrokeColor updates all matching slicers, two Y axes that show the same data
        /// source each trigger a recolour of both pairs.
        /// </summary>
        public override void SlicerUpdateAllColors()
        {
            foreach ((int dataSourceIndex, int axisKey) in _foregroundSlicers.Keys)
            {
                UpdateSlicerStrokeColor(SlicerIsDependent(axisKey), dataSourceIndex);
            }
        }
        #endregion


        #endregion

        #region Axes

        /// <summary>
        /// Registers a plain numeric axis view model under the axis key and places it by axis type.
        /// Y and Z axes both go into YAxisViewModels, and any other type throws.
        /// </summary>
        private protected override void AxisCreateNewLinear(ParametricDataDotNetStandard.Model.AxisModel axisModel)
        {
            NumericAxisViewModel axisViewModel = new NumericAxisViewModel();
            // Dictionary.Add throws on a key that is already present, so a duplicate key fails
            // here before either axis collection changes.
            _axisModelKeyToViewModel.Add(axisModel.AxisKey, axisViewModel);

            switch (axisModel.AxisType)
            {
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X:
                    XAxisViewModels.Add(axisViewModel);
                    break;
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y:
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Z:
                    YAxisViewModels.Add(axisViewModel);
                    break;
                default:
                    throw new InvalidOperationException();
            }
        }

        /// <summary>
        /// Same as AxisCreateNewLinear except that it uses LogarithmicNumericAxisViewModel.
        /// UpdateAxisLogBase checks for that type to tell whether an axis currently shows a log
        /// scale.
        /// </summary>
        private protected override void AxisCreateNewLog(ParametricDataDotNetStandard.Model.AxisModel axisModel)
        {
            LogarithmicNumericAxisViewModel axisViewModel = new LogarithmicNumericAxisViewModel();
            _axisModelKeyToViewModel.Add(axisModel.AxisKey, axisViewModel);

            switch (axisModel.AxisType)
            {
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X:
                    XAxisViewModels.Add(axisViewModel);
                    break;
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y:
                case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Z:
                    YAxisViewModels.Add(axisViewModel);
                    break;
                default:
                    throw new InvalidOperationException();
            }
        }


        /// <summary>
        /// Adds a new X or Y axis to the chart model and builds its view model at once, with a
        /// fixed range and AutoRange.Never. When no range is given it uses -10 to 10. It returns
        /// the new AxisModel, or null when there is no chart model.
        /// </summary>
        public ParametricDataDotNetStandard.Model.AxisModel CreateNewEmptyAxis(ParametricDataDotNetStandard.Model.AxisModel.AxisTypes axisType, string axisTitle, DoubleRange? range = null)
        {
            if (_chartModel is null)
                return null;

            // Only X and Y are accepted here. A Z request throws ArgumentException before the
            // chart model changes.
            if (axisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Z)
            {
                throw new ArgumentException("Cannot add multiple Z axes", nameof(axisType));
            }

            ParametricDataDotNetStandard.Model.AxisModel axisModel = new() { Title = axisTitle };
            // AxisKey is read only after AddAxis, and every map and Id below is keyed by that
            // value.
            _chartModel.AddAxis(axisModel, axisType);

            NumericAxisViewModel axisViewModel = new NumericAxisViewModel()
            {
                AxisTitle = axisModel.Title,
                FontSize = axisModel.FontSize,
                TitleFontSize = axisModel.FontSize,
                AutoRange = AutoRange.Never,
                VisibleRange = range ?? new DoubleRange(-10, 10),
                DrawMajorGridLines = axisModel.MajorGridlineVisible,
                DrawMinorGridLines = axisModel.MajorGridlineVisible,
            };

            // X axes sit at Top when UseFarAxisPosition is set and at Bottom otherwise. The else
            // branch does the same for Y with Right and Left.
            if (axisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X)
            {
                axisViewModel.AxisAlignment = axisModel.UseFarAxisPosition ? AxisAlignment.Top : AxisAlignment.Bottom;
                // Id is the axis key as a string. UpdateAxisLogBase finds the axis view model by
                // comparing against AxisKey.ToString().
                axisViewModel.Id = axisModel.AxisKey.ToString();

                _axisModelKeyToViewModel.Add(axisModel.AxisKey, axisViewModel);
                XAxisViewModels.Add(axisViewModel);
            }
            else
            {
                axisViewModel.AxisAlignment = axisModel.UseFarAxisPosition ? AxisAlignment.Right : AxisAlignment.Left;
                axisViewModel.Id = axisModel.AxisKey.ToString();

                _axisModelKeyToViewModel.Add(axisModel.AxisKey, axisViewModel);
                YAxisViewModels.Add(axisViewModel);
            }

            // AxisUpdate then reapplies alignment, title font, Id and gridline style from the
            // model, and it creates the zero line for the new axis.
            AxisUpdate(axisModel.AxisKey);

            return axisModel;
        }

        /// <summary>
        /// Reapplies every model-driven axis setting in turn and then makes sure the axis has a
        /// zero line. Each library call looks up both the model and the view model by key, so the
        /// key must be in _chartModel.Axes and in _axisModelKeyToViewModel.
        /// </summary>
        private protected override void AxisUpdate(int targetAxisKey)
        {
            Axis2DLibrary.SetAlignment(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
            Axis2DLibrary.SetTitleFontSize(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
            Axis2DLibrary.SetId(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
            UpdateAxisMajorGridlineStyle(targetAxisKey);

            //Axis zero line
            CreateOrUpdateAxisZeroLine(targetAxisKey);
        }

        public void UpdateAxisAlignment(int targetAxisKey)
        {
            Axis2DLibrary.SetAlignment(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
        }

        /// <summary>
        /// Sets the axis font and then refreshes the font of every slicer, not only the slicers on
        /// this axis, before setting the title font.
        /// </summary>
        public void UpdateAxisFontSize(int targetAxisKey)
        {
            ChartLibrary.AxisCoreLibrary.SetFontSize(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
            // Loops over all foreground keys. UpdateSlicerFontSize picks its targets by data
            // source index and dependency, so a slicer can be refreshed more than once in this
            // loop.
            foreach ((int dataSourceIndex, int axisKey) in _foregroundSlicers.Keys)
            {
                UpdateSlicerFontSize(SlicerIsDependent(axisKey), dataSourceIndex);
            }
            Axis2DLibrary.SetTitleFontSize(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
        }
        public void UpdateAxisId(int targetAxisKey)
        {
            Axis2DLibrary.SetId(_chartModel.Axes[targetAxisKey], (IAxisViewModel)_axisModelKeyToViewModel[targetAxisKey]);
        }

        /// <summary>
        /// Switches an axis between linear and logarithmic when the view model type no longer
        /// matches UseLogScale. The old view model is removed from its collection and from the key
        /// map, and the model is then passed to BaseAxisCreateNewOrUpdate.
        /// </summary>
        public override void UpdateAxisLogBase(int targetAxisKey)
        {

            var targetAxisModel = _chartModel.Axes[targetAxisKey];
            var targetAxisViewModel = (NumericAxisViewModel)_axisModelKeyToViewModel[targetAxisKey];

            if (targetAxisModel is null)
                return;


            // Parses as (view model is logarithmic) == UseLogScale. For example, a
            // LogarithmicNumericAxisViewModel with UseLogScale true gives true == true, so the
            // method returns without rebuilding.
            if (targetAxisViewModel is LogarithmicNumericAxisViewModel == targetAxisModel.UseLogScale)
                return;
            


            // Only X axes live in XAxisViewModels. Y and Z were placed in YAxisViewModels when
            // they were created.
            bool isXAxis = targetAxisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X;

            if (isXAxis)
            {
                // First throws when no axis in the collection has this Id, so the view model must
                // carry AxisKey.ToString() as its Id.
                var oldTargetAxisViewModel = XAxisViewModels.First(x => x.Id == targetAxisModel.AxisKey.ToString());
                XAxisViewModels.Remove(oldTargetAxisViewModel);
            }
            else
            {
                var oldTargetAxisViewModel = YAxisViewModels.First(x => x.Id == targetAxisModel.AxisKey.ToString());
                YAxisViewModels.Remove(oldTargetAxisViewModel);
            }

            //can't call BaseAxisUpdate
            _axisModelKeyToViewModel.Remove(targetAxisKey);
            // The key was removed from _axisModelKeyToViewModel on the line above, so
            // BaseAxisCreateNewOrUpdate finds no view model for it.
            BaseAxisCreateNewOrUpdate(targetAxisModel);


            // Both collections are raised because only one of them changed, and the code raises
            // both without checking which.
            RaisePropertyChanged(nameof(XAxisViewModels));
            RaisePropertyChanged(nameof(YAxisViewModels));
        }

        #region Zero Line
        /// <summary>
        /// Makes or refreshes a zero line for each axis in the chart model. On XZ charts the Y axes
        /// are skipped, the same way CreateSlicers skips them.
        /// </summary>
        public void CreateAxisZeroLines()
        {
            foreach (var axisModel in _chartModel.Axes.Values)
            {
                if (_chartModel.ChartType == ParametricDataDotNetStandard.Model.ChartModel.ChartTypes.XZ && axisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y)
                    continue;

                CreateOrUpdateAxisZeroLine(axisModel.AxisKey);
            }
        }

        /// <summary>
        /// Creates the zero line once per axis key and adds it to Annotations, then reapplies
        /// canvas, position, axis Id, visibility, thickness and dark-mode colour on every call.
        /// Repeat calls therefore refresh the line without duplicating it.
        /// </summary>
        public void CreateOrUpdateAxisZeroLine(int targetAxisKey)
        {
            // A hit means a zero line already exists for this axis and is already in Annotations.
            // Only a miss creates a line and adds it to both.
            if (!_axisModelKeyToAxisZeroHighlight.TryGetValue(targetAxisKey, out LineAnnotationViewModel? zeroLineViewModel))
            {
                zeroLineViewModel = AnnotationLibrary.CreateZeroLine(_chartModel.Axes[targetAxisKey]);
                _axisModelKeyToAxisZeroHighlight.Add(targetAxisKey, zeroLineViewModel);
                Annotations.Add(zeroLineViewModel);
            }
            AnnotationLibrary.SetZeroLineCanvas(zeroLineViewModel);
            AnnotationLibrary.SetZeroLinePosition(zeroLineViewModel);
            AnnotationLibrary.SetZeroLineAxisId(_chartModel.Axes[targetAxisKey], zeroLineViewModel);
            AnnotationLibrary.SetZeroLineVisibility(_chartModel.Axes[targetAxisKey], zeroLineViewModel);
            AnnotationLibrary.SetZeroLineStrokeThickness(_chartModel.Axes[targetAxisKey], zeroLineViewModel);
            AnnotationLibrary.SetZeroLineColor(_chartModel.Axes[targetAxisKey], zeroLineViewModel, UseDarkMode);

            // Redraws once per call, so CreateAxisZeroLines redraws once for each axis it visits.
            BaseCoreRedrawSurface();
        }


        /// <summary>
        /// Requires an existing zero line for the key, because the map indexer throws on a missing
        /// one, such as a Y axis on an XZ chart, which never gets a line.
        /// </summary>
        public void UpdateAxisZeroLineVisibility(int targetAxisKey)
        {
            AnnotationLibrary.SetZeroLineVisibility(_chartModel.Axes[targetAxisKey], _axisModelKeyToAxisZeroHighlight[targetAxisKey]);
        }

        public void UpdateAxisZeroLineStrokeThickness(int targetAxisKey)
        {
            AnnotationLibrary.SetZeroLineStrokeThickness(_chartModel.Axes[targetAxisKey], _axisModelKeyToAxisZeroHighlight[targetAxisKey]);
        }

        public void UpdateAxisZeroLineColor(int targetAxisKey)
        {
            AnnotationLibrary.SetZeroLineColor(_chartModel.Axes[targetAxisKey], _axisModelKeyToAxisZeroHighlight[targetAxisKey], UseDarkMode);

        }
        #endregion

        /// <summary>
        /// Removes the axis view model from the X or Y collection by the given type and drops its
        /// key from the axis and zero-line maps. It then runs the base full update.
        /// </summary>
        public void UpdateAxisDelete(int targetAxisKey, ParametricDataDotNetStandard.Model.AxisModel.AxisTypes axisType)
        {
            var axisViewModel = (NumericAxisViewModel)_axisModelKeyToViewModel[targetAxisKey];
            if (axisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X)
            {
                XAxisViewModels.Remove(axisViewModel);
            }
            else if (axisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y)
            {
                YAxisViewModels.Remove(axisViewModel);
            }

            // The key map entries are removed after the collection removal, because the view model
            // is read from the map first.
            _axisModelKeyToViewModel.Remove(targetAxisKey);
            _axisModelKeyToAxisZeroHighlight.Remove(targetAxisKey);

            BaseCoreUpdateAll();
        }

        #endregion

        #region Series

        /// <summary>
        /// Creates the primary renderable only when none exists for this key, so repeat calls
        /// during updates leave the existing view model and its place in RenderableSeriesViewModels
        /// alone.
        /// </summary>
        private protected override void SeriesCreatePrimaryViewModel(int targetSeriesKey)
        {
            if (!_seriesModelKeyToPrimaryViewModel.ContainsKey(targetSeriesKey))
            {
                var viewModel = Series2DLibrary.CreateViewModel(_chartModel.Series[targetSeriesKey]);
                _seriesModelKeyToPrimaryViewModel.Add(targetSeriesKey, (BaseSciChartElementViewModel)viewModel);
                RenderableSeriesViewModels.Add(viewModel);
            }
        }

        /// <summary>
        /// Full refresh of one series. It ensures the primary view model exists, loads its data
        /// through the base method, applies every style setter, and then creates, refreshes or
        /// removes the max/min band according to ShowMaxMinBand.
        /// </summary>
        private protected override void SeriesUpdatePrimary(int targetSeriesKey)
        {
            //Create the viewmodel
            SeriesCreatePrimaryViewModel(targetSeriesKey);
            BaseSeriesUpdatePrimaryData(targetSeriesKey);

            Series2DLibrary.SetAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetColor(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetStrokeThickness(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetPaletteProvider(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            // The primary series gets stacked group -1 and each projection gets its own index 0,
            // 1, 2…, so no projection shares a stacking group with the primary.
            Series2DLibrary.SetStackedGroupId(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey], -1);
            Series2DLibrary.SetBubbleStyling(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetHeatmapOrContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetName(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            UpdateSeriesMaxMinBand(targetSeriesKey);
        }

        /// <summary>
        /// When UseProjection is set, it fills one renderable per step of the independent variable
        /// at ProjectionDataSourceIndex and names each with that step's value. When it is cleared,
        /// it deletes them.
        /// </summary>
        public override void SeriesUpdateProjection(int targetSeriesKey)
        {
            if (_chartModel.Series[targetSeriesKey].UseProjection)
            {
                //Create the viewmodels if they don't exist
                if (!_seriesModelKeyToProjectionViewModels.ContainsKey(targetSeriesKey))
                {
                    SeriesCreateProjectionViewModels(targetSeriesKey);
                }

                // Title used in each projection name, taken from the independent collection that
                // the projection walks through.
                string projectionTitle = _parametricStudyModel.RawData.IndependentCollectionNames[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex];
                // Copies the current indices, so changing one slot for each projection leaves
                // _currentIndices unchanged.
                List<int> localIndicies = _currentIndices.ToList();
                for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
                {
                    // Only the projected slot changes. For example, current indices [3,1,4] with
                    // ProjectionDataSourceIndex 1 and three steps give [3,0,4], [3,1,4] and
                    // [3,2,4] for projections 0, 1 and 2.
                    localIndicies[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex] = i;

                    //For one of the projections, update the ViewModel to match the current indices list
                    UpdateDataInternal(targetSeriesKey, localIndicies, _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);

                    //These are not needed to be separated into a new method because they will never have to be updated.
                    Series2DLibrary.SetAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    Series2DLibrary.SetColor(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    Series2DLibrary.SetStrokeThickness(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    Series2DLibrary.SetMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    Series2DLibrary.SetPaletteProvider(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    // Stacked group i keeps each projection in its own group, while the primary
                    // series uses -1.
                    Series2DLibrary.SetStackedGroupId(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i], i);
                    Series2DLibrary.SetBubbleStyling(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    Series2DLibrary.SetContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    // The value for step i is read from IndependentData[projection index][0][i],
                    // which is the first inner list at position i.
                    float projectionValue = _parametricStudyModel.RawData.IndependentData[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex][0][i];
                    // Builds a name such as "Title [name=value]", so each projection can be told
                    // apart in the legend.
                    Series2DLibrary.SetName($"{_chartModel.Series[targetSeriesKey].Title} [{projectionTitle}={projectionValue}]", _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                }
            }
            else
            {
                SeriesDeleteProjectionViewModels(targetSeriesKey);
            }

        }

        /// <summary>
        /// Loads data for one renderable at the given indices. If the renderable already has points
        /// it updates them, and otherwise it sets a new data series. A series that has a band then
        /// refreshes that band too.
        /// </summary>
        private protected override void UpdateDataInternal(int targetSeriesKeyPrimary, List<int> localIndicies, BaseSciChartElementViewModel baseViewModel)
        {
            var renderableSeriesViewModel = (IRenderableSeriesViewModel)baseViewModel;

            // Returns without change for null or empty indices, or when the cast gives null.
            if (localIndicies == null || localIndicies.Count == 0 || renderableSeriesViewModel == null)
                return;

            // DataSeries?.Count > 0 is false both when DataSeries is null and when it has zero
            // points, so both cases go to SetDataSeries.
            if (renderableSeriesViewModel.DataSeries?.Count > 0)
            {
                Series2DLibrary.UpdateDataSeries(targetSeriesKeyPrimary, localIndicies, _chartModel, _parametricStudyModel, baseViewModel);
            }
            else
            {
                Series2DLibrary.SetDataSeries(targetSeriesKeyPrimary, localIndicies, _chartModel, _parametricStudyModel, baseViewModel);
            }

            // Refreshes the band only when this series already has one. It is not created here.
            if (_seriesModelKeyToBandViewModel.TryGetValue(targetSeriesKeyPrimary, out BandRenderableSeriesViewModel? maxMinBand))
            {
                UpdateSeriesMaxMinBand(targetSeriesKeyPrimary);
            }
        }


        /// <summary>
        /// Recolours the primary series, every projection and the band, then notifies the series
        /// collection.
        /// </summary>
        public override void SeriesUpdatePrimaryColor(int targetSeriesKey)
        {
            //update all the projections - non projections are not stored in _seriesModelKeyToProjectionViewModels
            Series2DLibrary.SetColor(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                // With colormap colouring driven by the independent variable, each projection gets
                // an evenly spaced colormap colour. Otherwise SetColor chooses the colour itself.
                if (_chartModel.Series[targetSeriesKey].ColorSource == ParametricDataDotNetStandard.Model.SeriesModel.ColorSources.Colormap && _chartModel.Series[targetSeriesKey].ColormapSourceIsIndependent)
                {
                    // Fraction i/(count-1) spreads the projections across the colormap. With 5
                    // projections, i = 0..4 gives 0, 0.25, 0.5, 0.75 and 1.
                    var color = Colormapping.GetNearestColormapColor(i / ((float)BaseSeriesProjectionCount(targetSeriesKey) - 1), _chartModel.Series[targetSeriesKey].Colormap);
                    Series2DLibrary.SetColor(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i], color);
                }
                else
                {
                    Series2DLibrary.SetColor(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                }
            }

            if (_seriesModelKeyToBandViewModel.TryGetValue(targetSeriesKey, out BandRenderableSeriesViewModel? maxMinBand))
            {
                Series2DLibrary.SetMaxMinBandColor(_chartModel.Series[targetSeriesKey], maxMinBand);
            }

            RaisePropertyChanged(nameof(RenderableSeriesViewModels));
        }

        /// <summary>
        /// Reapplies stroke thickness to the primary series and to each projection, but not to the
        /// band.
        /// </summary>
        public void UpdateSeriesPrimaryLine(int targetSeriesKey)
        {
            //update all the projections - non projections are not stored in _seriesModelKeyToProjectionViewModels
            Series2DLibrary.SetStrokeThickness(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetStrokeThickness(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }

        }

        /// <summary>
        /// Handler signature for line style changes. It carries the line width, the primary
        /// renderable and the requested style.
        /// </summary>
        public delegate void ModifySeriesLineStyleEventArgs(int baseLength, IRenderableSeriesViewModel targetSeriesViewModel, ParametricDataDotNetStandard.Model.SeriesModel.LineStyles lineStyle);
        /// <summary>
        /// Raised by UpdateSeriesPrimaryLineStyle. When nothing subscribes, style changes have no
        /// effect.
        /// </summary>
        public event ModifySeriesLineStyleEventArgs ModifySeriesLineStyle;

        /// <summary>
        /// Applies no style itself. It raises ModifySeriesLineStyle with the primary renderable
        /// only, so projections and the band receive nothing from this call.
        /// </summary>
        public void UpdateSeriesPrimaryLineStyle(int targetSeriesKey)
        {
            var seriesModel = _chartModel.Series[targetSeriesKey];
            var renderableSeries = (IRenderableSeriesViewModel)_seriesModelKeyToPrimaryViewModel[targetSeriesKey];
            ModifySeriesLineStyle?.Invoke(seriesModel.LineWidth, renderableSeries, seriesModel.LineStyle);
        }

        /// <summary>
        /// Reapplies marker settings to the primary series and every projection, then notifies the
        /// series collection.
        /// </summary>
        public override void SeriesUpdatePrimaryMarker(int targetSeriesKey)
        {
            //update all the projections - non projections are not stored in _seriesModelKeyToProjectionViewModels
            Series2DLibrary.SetMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }

            RaisePropertyChanged(nameof(RenderableSeriesViewModels));
        }

        /// <summary>
        /// Points the primary series, each projection and the band, when present, at the axis Ids
        /// from the series model.
        /// </summary>
        public void UpdateSeriesPrimaryAxis(int targetSeriesKey)
        {
            Series2DLibrary.SetAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);


            //update all the projections - non projections are not stored in _seriesModelKeyToProjectionViewModels
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }

            if (_seriesModelKeyToBandViewModel.TryGetValue(targetSeriesKey, out BandRenderableSeriesViewModel? maxMinBand))
            {
                Series2DLibrary.SetMaxMinBandAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
            }
        }

        /// <summary>
        /// Sets the palette and heatmap/contour styling on the primary series and the palette on
        /// each projection. It then reruns the marker and colour updates, because both are set from
        /// the same series model and are reapplied after the palette changes.
        /// </summary>
        public void UpdateSeriesPrimaryPaletteProvider(int targetSeriesKey)
        {
            //update all the projections - non projections are not stored in _seriesModelKeyToProjectionViewModels
            Series2DLibrary.SetPaletteProvider(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            Series2DLibrary.SetHeatmapOrContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetPaletteProvider(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }
            SeriesUpdatePrimaryMarker(targetSeriesKey);
            SeriesUpdatePrimaryColor(targetSeriesKey);
            RaisePropertyChanged(nameof(RenderableSeriesViewModels));
        }

        /// <summary>
        /// Reapplies the stacking groups with the same scheme used at creation: -1 for the primary
        /// series and i for projection i.
        /// </summary>
        public void UpdateSeriesStackedGroupID(int targetSeriesKey)
        {
            Series2DLibrary.SetStackedGroupId(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey], -1);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetStackedGroupId(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i], i);
            }
        }

        /// <summary>
        /// Bubble styling goes to the primary series and to every projection.
        /// </summary>
        public void UpdateSeriesBubbleScaling(int targetSeriesKey)
        {
            Series2DLibrary.SetBubbleStyling(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetBubbleStyling(_chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }
        }

        /// <summary>
        /// Affects only the primary series. Projections get contour styling but not heatmap
        /// styling.
        /// </summary>
        public void UpdateSeriesHeatmapSettings(int targetSeriesKey)
        {
            Series2DLibrary.SetHeatmapOrContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
        }

        public void UpdateSeriesContourSettings(int targetSeriesKey)
        {
            Series2DLibrary.SetContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series2DLibrary.SetContourStyling(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }
        }

        /// <summary>
        /// Renames the primary series and, while ShowMaxMinBand is set, the band as "Title Max/Min
        /// Range". The band name depends on the band existing in _seriesModelKeyToBandViewModel,
        /// which UpdateSeriesMaxMinBand ensures.
        /// </summary>
        public void UpdateSeriesName(int targetSeriesKey)
        {
            Series2DLibrary.SetName(_chartModel.Series[targetSeriesKey], _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            if (_chartModel.Series[targetSeriesKey].ShowMaxMinBand)
            {
                Series2DLibrary.SetName($"{_chartModel.Series[targetSeriesKey].Title} Max/Min Range", _seriesModelKeyToBandViewModel[targetSeriesKey]);
            }
            // Colormap legends are refreshed after the rename, so they pick up the new series
            // title.
            UpdateColormapLegends();
        }

        /// <summary>
        /// Removes the primary renderable from the chart and drops the series key from the primary,
        /// band and projection maps. It then runs the base full update.
        /// </summary>
        public void UpdateSeriesDelete(int targetSeriesKey)
        {
            var renderableSeriesViewModel = (IRenderableSeriesViewModel)_seriesModelKeyToPrimaryViewModel[targetSeriesKey];
            RenderableSeriesViewModels.Remove(renderableSeriesViewModel);

            _seriesModelKeyToPrimaryViewModel.Remove(targetSeriesKey);
            _seriesModelKeyToBandViewModel.Remove(targetSeriesKey);
            _seriesModelKeyToProjectionViewModels.Remove(targetSeriesKey);

            BaseCoreUpdateAll();
        }

        /// <summary>
        /// Adds one new renderable per projection step to the series' list and to
        /// RenderableSeriesViewModels. Data and styling are applied later by
        /// SeriesUpdateProjection.
        /// </summary>
        public override void SeriesCreateProjectionViewModels(int targetSeriesKey)
        {
            //Create collection of viewmodels - non projection series
            List<int> localIndicies = _currentIndices.ToList();


            // TryAdd keeps any list already stored for this key, so the new view models are
            // appended to it.
            _seriesModelKeyToProjectionViewModels.TryAdd(targetSeriesKey, new List<BaseSciChartElementViewModel>());
            for (int i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                localIndicies[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex] = i;
                var viewModel = Series2DLibrary.CreateViewModel(_chartModel.Series[targetSeriesKey]);
                _seriesModelKeyToProjectionViewModels[targetSeriesKey].Add((BaseSciChartElementViewModel)viewModel);
                RenderableSeriesViewModels.Add(viewModel);
            }
        }

        /// <summary>
        /// No-op when the series has no projections. Otherwise it removes each projection
        /// renderable from the chart and then drops the key.
        /// </summary>
        public override void SeriesDeleteProjectionViewModels(int targetSeriesKey)
        {
            if (_seriesModelKeyToProjectionViewModels.TryGetValue(targetSeriesKey, out List<BaseSciChartElementViewModel>? viewModelsForDeletion))
            {
                foreach (var viewModel in viewModelsForDeletion)
                {
                    RenderableSeriesViewModels.Remove((IRenderableSeriesViewModel)viewModel);
                }
                _seriesModelKeyToProjectionViewModels.Remove(targetSeriesKey);
            }
        }

        #region Max/Min Band
        /// <summary>
        /// Makes the band follow ShowMaxMinBand. When it is set, it ensures a band exists and
        /// reapplies data, axes, visibility, colour, opacity, stroke and name. When it is cleared,
        /// it deletes the band.
        /// </summary>
        public void UpdateSeriesMaxMinBand(int targetSeriesKey)
        {
            if (_chartModel.Series[targetSeriesKey].ShowMaxMinBand)
            {
                CreateSeriesMaxMinBandViewModel(targetSeriesKey);
                Series2DLibrary.SetMaxMinBandDataSeries(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetMaxMinBandAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetMaxMinBandVisibility(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetMaxMinBandColor(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetMaxMinBandOpacity(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetMaxMinBandStroke(_seriesModelKeyToBandViewModel[targetSeriesKey]);
                Series2DLibrary.SetName($"{_chartModel.Series[targetSeriesKey].Title} Max/Min Range", _seriesModelKeyToBandViewModel[targetSeriesKey]);
            }
            else
            {
                DeleteSeriesMaxMinBandViewModel(targetSeriesKey);
            }
        }

        /// <summary>
        /// Creates the band only on first request. Repeat calls leave the existing band and its
        /// place in the collection alone.
        /// </summary>
        public void CreateSeriesMaxMinBandViewModel(int targetSeriesKey)
        {
            //create the band viewmodel if it does not exist
            BandRenderableSeriesViewModel viewModel;
            // TryAdd returns false when a band already exists, so a second call adds no duplicate.
            // The new object made for that call is simply not stored.
            if (_seriesModelKeyToBandViewModel.TryAdd(targetSeriesKey, new BandRenderableSeriesViewModel()))
            {
                viewModel = _seriesModelKeyToBandViewModel[targetSeriesKey];
                // Inserted at index 0, so the band comes before all other renderables in
                // RenderableSeriesViewModels.
                RenderableSeriesViewModels.Insert(0, viewModel);
            }
        }
        /// <summary>
        /// No-op when the series has no band. Otherwise the band is removed from the chart and then
        /// from the map.
        /// </summary>
        public void DeleteSeriesMaxMinBandViewModel(int targetSeriesKey)
        {
            if (_seriesModelKeyToBandViewModel.TryGetValue(targetSeriesKey, out BandRenderableSeriesViewModel? maxMinBandViewModel))
            {
                RenderableSeriesViewModels.Remove(maxMinBandViewModel);
                _seriesModelKeyToBandViewModel.Remove(targetSeriesKey);
            }
        }

        /// <summary>
        /// This and the band setters below index the map directly, so they require a band created
        /// by UpdateSeriesMaxMinBand.
        /// </summary>
        public void UpdateSeriesMaxMinBandData(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandDataSeries(_parametricStudyModel, _chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
        }
        public void UpdateSeriesMaxMinBandAxis(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandAxisIds(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
        }
        public void UpdateSeriesMaxMinBandVisibility(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandVisibility(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);

        }
        public void UpdateSeriesMaxMinBandColor(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandColor(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
        }

        public void UpdateSeriesMaxMinBandStroke(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandStroke(_seriesModelKeyToBandViewModel[targetSeriesKey]);
        }

        public void UpdateMaxMinBandOpacity(int targetSeriesKey)
        {
            Series2DLibrary.SetMaxMinBandOpacity(_chartModel.Series[targetSeriesKey], _seriesModelKeyToBandViewModel[targetSeriesKey]);
        }
        #endregion

        #endregion



        #region Slicers
        /// <summary>
        /// Creates a slicer pair for each data source shown on each axis, then rebuilds Annotations
        /// from the slicer maps.
        /// </summary>
        public void CreateSlicers()
        {
            foreach (var axisModel in _chartModel.Axes.Values)
            {
                switch (axisModel.AxisType)
                {
                    case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X:
                        // X axes get one slicer per X data source placed on that axis.
                        var dataSourceIndiciesIndependent = _chartModel.GetXDataSourceIndiciesOnXAxis(axisModel.AxisKey);
                        foreach (var item in dataSourceIndiciesIndependent)
                        {
                            CreateSlicer(item, axisModel.AxisKey);
                        }
                        break;
                    case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y:
                        // On XZ charts the Y axis gets no slicers. Z data sources on the Y axis
                        // are handled by the Z case instead.
                        if (_chartModel.ChartType != ParametricDataDotNetStandard.Model.ChartModel.ChartTypes.XZ)
                        {
                            var dataSourceIndiciesDependent = _chartModel.GetYDataSourceIndiciesOnYAxis(axisModel.AxisKey);
                            foreach (var item in dataSourceIndiciesDependent)
                            {
                                CreateSlicer(item, axisModel.AxisKey);
                            }
                        }

                        break;
                    case ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Z:
                        // Z axes look up Z data sources through GetZDataSourceIndiciesOnYAxis with
                        // the Z axis key.
                        var dataSourceIndiciesZ = _chartModel.GetZDataSourceIndiciesOnYAxis(axisModel.AxisKey);
                        foreach (var item in dataSourceIndiciesZ)
                        {
                            CreateSlicer(item, axisModel.AxisKey);
                        }
                        break;
                    // Any axis type other than X, Y or Z throws, matching the axis creation
                    // methods.
                    default:
                        throw new InvalidOperationException();

                }

            }

            // Annotations is rebuilt only after every slicer has been created, so the list
            // reflects the full set.
            ClearAndAddSlicers();
        }
        // Creates the slicer if it does not already exist
        public void CreateSlicer(int targetDataSourceIndex, int targetAxisKey)
        {
            // Throws when the axis key is not in the chart model, because the dictionary indexer
            // is used.
            var axisModel = _chartModel.Axes[targetAxisKey];

            if (!_foregroundSlicers.ContainsKey((targetDataSourceIndex, axisModel.AxisKey)))
            {
                // X axes get vertical lines, and Y and Z axes get horizontal lines. Each font size
                // comes from its own axis.
                if (axisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X)
                {
                    _foregroundSlicers.Add((targetDataSourceIndex, axisModel.AxisKey), new VerticalLineAnnotationViewModel() { FontSize = axisModel.FontSize });
                    _backgroundSlicers.Add((targetDataSourceIndex, axisModel.AxisKey), new VerticalLineAnnotationViewModel() { FontSize = axisModel.FontSize });
                }
                else
                {
                    _foregroundSlicers.Add((targetDataSourceIndex, axisModel.AxisKey), new HorizontalLineAnnotationViewModel() { FontSize = axisModel.FontSize });
                    _backgroundSlicers.Add((targetDataSourceIndex, axisModel.AxisKey), new HorizontalLineAnnotationViewModel() { FontSize = axisModel.FontSize });
                }
            }
            // Styles and positions the slicer. UpdateSlicer updates every slicer that matches this
            // index and dependency, which can include pairs on other axes.
            UpdateSlicer(SlicerIsDependent(targetAxisKey), targetDataSourceIndex);
        }


        /// <summary>
        /// Replaces the whole annotation list with the slicers. Zero lines already in Annotations
        /// are removed too, which is why CoreRedrawAnnotations builds zero lines afterwards.
        /// </summary>
        public void ClearAndAddSlicers()
        {
            Annotations.Clear();
            // Background slicers are added before foreground ones, so each background line comes
            // earlier in Annotations than its foreground twin.
            foreach (var annotation in _backgroundSlicers.Values)
            {
                Annotations.Add(annotation);
            }
            foreach (var annotation in _foregroundSlicers.Values)
            {
                Annotations.Add(annotation);
            }
        }

        /// <summary>
        /// Applies every slicer setting to each pair matching the index and dependency. With no
        /// current indices it does nothing, because positioning needs them.
        /// </summary>
        public void UpdateSlicer(bool isDependent, int targetDataSourceIndex)
        {
            if (_currentIndices is null)
                return;

            // Matched keys carry the same data source index as the target, so passing
            // targetDataSourceIndex to the setters is the same as passing dataSourceIndex.
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerVisibility(_parametricStudyModel, targetDataSourceIndex, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
                AnnotationLibrary.SetSlicerStrokeColor(_parametricStudyModel, targetDataSourceIndex, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
                AnnotationLibrary.SetSlicerStrokeThickness(_foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
                AnnotationLibrary.SetSlicerAxisId(axisKey, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
                AnnotationLibrary.SetSlicerLabelPlacement(_foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
                AnnotationLibrary.SetSlicerPosition(_parametricStudyModel, _chartModel, axisKey, targetDataSourceIndex, _currentIndices, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }

        /// <summary>
        /// Refreshes visibility for every matching pair and then redraws the surface once.
        /// </summary>
        public override void SlicerUpdateVisibility(bool isDependent, int targetDataSourceIndex)
        {
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerVisibility(_parametricStudyModel, targetDataSourceIndex, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
            BaseCoreRedrawSurface();
        }

        /// <summary>
        /// Needed so we know which slicers to update when we decouple or recouple an axis
        /// </summary>
        /// <param name="axisKey"></param>
        /// <returns></returns>
        private bool SlicerIsDependent(int axisKey)
        {
            var axisModel = _chartModel.Axes[axisKey];
            // Only X axes count as independent. Y and Z axes both count as dependent.
            return axisModel.AxisType != ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X;
        }
        /// <summary>
        /// Three things have to agree for the update to not be skipped. 1) data source Index, 2) Axis Type, 3) Dependency.
        /// Dependency is only relevant for the dependent and z axis
        /// </summary>
        /// <param name="slicerDataSourceIndex"></param>
        /// <param name="slicerAxisKey"></param>
        /// <param name="targetDataSourceIndex"></param>
        /// <param name="targetIsDependent"></param>
        /// <returns></returns>
        private bool SlicerKeyMatchesTarget(int slicerDataSourceIndex, int slicerAxisKey, int targetDataSourceIndex, bool targetIsDependent)
        {
            // Worked case: slicer (2, key of a Y axis) with target index 2 and dependent true
            // matches. With dependent false it fails every type check and returns false. A target
            // index of 3 fails at once.
            var axisModel = _chartModel.Axes[slicerAxisKey];
            if (slicerDataSourceIndex != targetDataSourceIndex)
                return false;

            // X axis slicers match only non-dependent targets. Y and Z slicers match only
            // dependent targets.
            if (axisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.X && !targetIsDependent)
                return true;

            if (axisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Y && targetIsDependent)
                return true;

            if (axisModel.AxisType == ParametricDataDotNetStandard.Model.AxisModel.AxisTypes.Z && targetIsDependent)
                return true;

            return false;
        }

        /// <summary>
        /// Lazily filters the foreground keys, so each foreach re-evaluates it against the current
        /// map. Callers only read the slicer maps while enumerating.
        /// </summary>
        private IEnumerable<(int, int)> SlicerMatchingTargets(bool isDependent, int targetDataSourceIndex)
        {
            return _foregroundSlicers.Keys.Where(slicerKey => SlicerKeyMatchesTarget(slicerKey.dataSourceIndex, slicerKey.axisKey, targetDataSourceIndex, isDependent));
        }


        /// <summary>
        /// This should match just one slicer
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerStrokeColor(bool isDependent, int targetDataSourceIndex)
        {
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerStrokeColor(_parametricStudyModel, targetDataSourceIndex, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }

        /// <summary>
        /// This should match just one slicer
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerFontSize(bool isDependent, int targetDataSourceIndex)
        {
            // Only the foreground line gets the font size. The background twin is left unchanged.
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerFontSize(_chartModel, axisKey, _foregroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }
        /// <summary>
        /// This should match just one slicer
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerThickness(bool isDependent, int targetDataSourceIndex)
        {
            // Thickness, axis Id and label placement follow the same pattern: each matching pair
            // is updated in both its foreground and background line.
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerStrokeThickness(_foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }
        /// <summary>
        /// This should match just one slicer
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerAxisID(bool isDependent, int targetDataSourceIndex)
        {
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerAxisId(axisKey, isDependent, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }

        /// <summary>
        /// This should match just one slicer
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerLabel(bool isDependent, int targetDataSourceIndex)
        {
            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerLabelPlacement(_foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }

        /// <summary>
        /// This can match multiple slicers
        /// </summary>
        /// <param name="isDependent"></param>
        /// <param name="targetDataSourceIndex"></param>
        public void UpdateSlicerPosition(bool isDependent, int targetDataSourceIndex)
        {
            // Positions are computed from _currentIndices, so nothing moves when no current
            // indices are set.
            if (_currentIndices is null)
                return;

            foreach ((int dataSourceIndex, int axisKey) in SlicerMatchingTargets(isDependent, targetDataSourceIndex))
            {
                AnnotationLibrary.SetSlicerPosition(_parametricStudyModel, _chartModel, axisKey, targetDataSourceIndex, _currentIndices, _foregroundSlicers[(dataSourceIndex, axisKey)], _backgroundSlicers[(dataSourceIndex, axisKey)]);
            }
        }

        /// <summary>
        /// Repositions every slicer. Each key calls UpdateSlicerPosition, which moves all pairs
        /// sharing its index and dependency, so such pairs are positioned once for each key they
        /// share.
        /// </summary>
        private protected override void SlicerUpdateAllPositions()
        {
            foreach ((int dataSourceIndex, int axisKey) in _foregroundSlicers.Keys)
            {
                UpdateSlicerPosition(SlicerIsDependent(axisKey), dataSourceIndex);
            }
        }

        #endregion
    }
}
