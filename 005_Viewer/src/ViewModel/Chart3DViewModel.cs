/*
 * Keeps the state behind a 3D chart: the series view models, three axis view models, and section
 * planes ("slicers") that mark the current sample of each data source. The base chart view model
 * drives the work through the overrides here, reading `_chartModel`, `_parametricStudyModel` and
 * `_currentIndices`. Series data comes from `Series3DLibrary`. Each series has one primary view
 * model and may have one projection view model per value of a chosen data source. Planes are keyed
 * by (data source index, axis key) and rebuilt as a whole by `CoreRedrawAnnotations`. Single
 * planes are retargeted in place when visibility, position or color change.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Linq;
using System.Windows.Media;
using ParametricDataDotNetStandard.Model;
using SciChart.Charting.Model.ChartSeries;
using SciChart.Charting3D.Model.ChartSeries;
using SciChart.Charting3D.Visuals.RenderableSeries;
using System.Collections.ObjectModel;
using Viewer.Generic;
using Viewer.Generic.ChartLibrary;
using Viewer.Generic.SciChartWrapper;

namespace Viewer.ViewModel
{
    class Chart3DViewModel : ChartBaseViewModel
    {
        /// <summary>
        /// Parameterless handler type for the `CreateSectionPlaneObjects` event. Subscribers read
        /// `SectionPlaneViewModels` themselves, so no data is passed.
        /// </summary>
        public delegate void CreateSectionPlaneObjectsEventArgs();

        /// <summary>
        /// Holds primary and projection view models side by side. Code that removes a series must
        /// take both kinds out of this collection.
        /// </summary>
        public ObservableCollection<IRenderableSeries3DViewModel> RenderableSeries3DViewModels { get; set; }

        public NumericAxis3DViewModel XAxis3DViewModel { get; set; }

        public NumericAxis3DViewModel YAxis3DViewModel { get; set; }

        public NumericAxis3DViewModel ZAxis3DViewModel { get; set; }

        /// <summary>
        /// Mirrors the values of `_sectionPlanes` for binding. Both are filled together in
        /// `CreatePlane` and cleared together in `CoreRedrawAnnotations`.
        /// </summary>
        public ObservableCollection<SciChartSectionPlaneViewModel> SectionPlaneViewModels { get; set; }

        // key <data source index, AxisKey>
        private readonly Dictionary<(int, int), SciChartSectionPlaneViewModel> _sectionPlanes;

        public Chart3DViewModel(ChartModel chartModel, ParametricStudyModel parametricStudyModel, List<int> currentIndices) : 
            base(chartModel, parametricStudyModel, currentIndices)
        {
            // The overrides in this class write into these collections, so they are created before
            // the base update and zoom reset below run.
            RenderableSeries3DViewModels = new ObservableCollection<IRenderableSeries3DViewModel>();
            SectionPlaneViewModels = new ObservableCollection<SciChartSectionPlaneViewModel>();
            _sectionPlanes = new Dictionary<(int, int), SciChartSectionPlaneViewModel>();
            
            BaseCoreUpdateAll();
            BaseChartUpdateResetZoom();
        }

        // clears all 3D types
        public override void ClearTypeSpecificData()
        {
            // A new instance is assigned rather than clearing the old one. Bound views see the new
            // collection only after `UpdateTypeSpecificData` raises the property change.
            RenderableSeries3DViewModels = new ObservableCollection<IRenderableSeries3DViewModel>();
            _sectionPlanes.Clear();
        }

        // updates the property changed event for the 3D specific chart elements
        public override void UpdateTypeSpecificData()
        {
            // Section planes are rebuilt first, so they match the current indices before the
            // series and axis bindings are refreshed.
            CoreRedrawAnnotations();
            
            RaisePropertyChanged("RenderableSeries3DViewModels");
            RaisePropertyChanged("XAxis3DViewModel");
            RaisePropertyChanged("YAxis3DViewModel");
            RaisePropertyChanged("ZAxis3DViewModel");
        }

        /// <summary>
        /// Creates one plane per (data source, axis) pair. The data sources for each axis come from
        /// the chart model's lookup for that axis kind. An axis of any other type throws before
        /// later axes are visited.
        /// </summary>
        public void CreatePlanes()
        {
            foreach (var chartModelAxis in _chartModel.Axes.Values)
            {
                switch (chartModelAxis.AxisType)
                {
                    case AxisModel.AxisTypes.X:
                    {
                        var dataSourceIndices = _chartModel.GetXDataSourceIndiciesOnXAxis(chartModelAxis.AxisKey);
                    
                        foreach (var dataSourceIndex in dataSourceIndices)
                        {
                            CreatePlane(dataSourceIndex, chartModelAxis.AxisKey);
                        }

                        break;
                    }
                    
                    case AxisModel.AxisTypes.Y:
                    {
                        var dataSourceIndices = _chartModel.GetYDataSourceIndiciesOnYAxis(chartModelAxis.AxisKey);
                    
                        foreach (var dataSourceIndex in dataSourceIndices)
                        {
                            CreatePlane(dataSourceIndex, chartModelAxis.AxisKey);
                        }

                        break;
                    }
                    
                    case AxisModel.AxisTypes.Z:
                    {
                        var dataSourceIndices = _chartModel.GetZDataSourceIndiciesOnZAxis(chartModelAxis.AxisKey);
                    
                        foreach (var dataSourceIndex in dataSourceIndices)
                        {
                            CreatePlane(dataSourceIndex, chartModelAxis.AxisKey);
                        }

                        break;
                    }
                    
                    default:
                        throw new InvalidOperationException();
                }
            }
        }

        /// <summary>
        /// Returns early without current indices, or when the pair already has a plane. Repeated
        /// calls are therefore harmless and keep the first plane.
        /// </summary>
        public void CreatePlane(int targetDataSourceIndex, int targetAxisKey)
        {
            if (_currentIndices == null)
                return;

            var targetAxis = _chartModel.Axes[targetAxisKey];
            
            if (_sectionPlanes.ContainsKey((targetDataSourceIndex, targetAxis.AxisKey)))
                return;

            PlaneNormal normal;
            float position;

            // X and Z planes sit at the first independent column of the data source, at that
            // source's current index. For example, with `_currentIndices` = [2, 0] and source 0,
            // the position is `IndependentData[0][0][2]`. Y planes take the source's entry of the
            // dependent point for all current indices.
            switch (targetAxis.AxisType)
            {
                case AxisModel.AxisTypes.X:
                    normal = PlaneNormal.XAxis;
                    position = _parametricStudyModel.RawData
                        .IndependentData[targetDataSourceIndex][0][_currentIndices[targetDataSourceIndex]];
                    break;

                case AxisModel.AxisTypes.Z:
                    normal = PlaneNormal.ZAxis;
                    position = _parametricStudyModel.RawData
                        .IndependentData[targetDataSourceIndex][0][_currentIndices[targetDataSourceIndex]];
                    break;

                case AxisModel.AxisTypes.Y:
                    normal = PlaneNormal.YAxis;
                    position = _parametricStudyModel.GetDependentPoint(_currentIndices)[targetDataSourceIndex];
                    break;

                default:
                    throw new InvalidOperationException();
            }

            // Only Y-axis planes count as dependent. That choice selects the dependent or
            // independent color list and the matching show-slicer flag.
            bool isDependent = SlicerIsDependent(targetAxis.AxisKey);
            
            var color = isDependent ? _parametricStudyModel.DependentColors[targetDataSourceIndex].ToMediaColor() :
                _parametricStudyModel.IndependentColors[targetDataSourceIndex].ToMediaColor();

            var visible = isDependent
                ? _parametricStudyModel.ShowSlicersDependent[targetDataSourceIndex]
                : _parametricStudyModel.ShowSlicersIndependent[targetDataSourceIndex];

            var sectionPlane = new SciChartSectionPlaneViewModel(normal, position, visible, color);

            _sectionPlanes.Add((targetDataSourceIndex, targetAxis.AxisKey), sectionPlane);
            SectionPlaneViewModels.Add(sectionPlane);
            
            // Plane property changes are forwarded through `PlaneChangedEvent`, with the plane
            // itself as sender.
            sectionPlane.PropertyChanged += SectionPlanePropertyChanged;
        }
        
        private void SectionPlanePropertyChanged(object? sender, PropertyChangedEventArgs e)
        {
            PlaneChangedEvent?.Invoke(sender, e);
        }
        
        public event PropertyChangedEventHandler? PlaneChangedEvent;

        #region Axis updates

        /// <summary>
        /// Rebuilds the axis view model only when its log/linear kind differs from `UseLogScale` in
        /// the model. If they already match, nothing happens.
        /// </summary>
        public override void UpdateAxisLogBase(int targetAxisKey)
        {
            var targetAxisModel = _chartModel.Axes[targetAxisKey];
            if (targetAxisModel == null)
            {
                return;
            }

            var isViewModelLog = _axisModelKeyToViewModel[targetAxisKey] is LogarithmicNumericAxis3DViewModel;
            if (isViewModelLog == targetAxisModel.UseLogScale)
            {
                return;
            }

            // The mapping is removed first because `AxisCreateNewLinear` uses `Dictionary.Add`,
            // which throws if the key is still present.
            _axisModelKeyToViewModel.Remove(targetAxisKey);
            BaseAxisCreateNewOrUpdate(targetAxisModel);
            
            // All three properties are raised because the recreated view model may have replaced
            // any one of them.
            RaisePropertyChanged("XAxis3DViewModel");
            RaisePropertyChanged("YAxis3DViewModel");
            RaisePropertyChanged("ZAxis3DViewModel");
        }

        /// <summary>
        /// Expects both the axis model and its view model to exist for the key. Otherwise the
        /// dictionary indexers throw.
        /// </summary>
        public void UpdateAxisFontSize(int targetAxisKey)
        {
            AxisCoreLibrary.SetFontSize(_chartModel.Axes[targetAxisKey], _axisModelKeyToViewModel[targetAxisKey]);
        }

        /// <summary>
        /// Registers the new view model under the axis key and assigns it to the X, Y or Z
        /// property. A second axis of the same type replaces the property but keeps both
        /// registrations.
        /// </summary>
        private protected override void AxisCreateNewLinear(AxisModel axisModel)
        {
            var axisViewModel = new NumericAxis3DViewModel();
            
            _axisModelKeyToViewModel.Add(axisModel.AxisKey, axisViewModel);

            switch (axisModel.AxisType)
            {
                case AxisModel.AxisTypes.X:
                    XAxis3DViewModel = axisViewModel;
                    break;
                
                case AxisModel.AxisTypes.Y:
                    YAxis3DViewModel = axisViewModel;
                    break;
                
                case AxisModel.AxisTypes.Z:
                    ZAxis3DViewModel = axisViewModel;
                    break;

                default:
                    throw new InvalidOperationException();
            }
            
        }

        private protected override void AxisCreateNewLog(AxisModel axisModel)
        {
            
        }

        private protected override void AxisUpdate(int targetAxisKey)
        {
            DebugHelper.PrintToDo("needed?");
        }

        #endregion

        #region Series updates

        /// <summary>
        /// Order matters. Planes are recreated before `CreateSectionPlaneObjects` fires, so
        /// subscribers see the new set. The surface is redrawn last.
        /// </summary>
        public void CoreRedrawAnnotations()
        {
            _sectionPlanes.Clear();
            SectionPlaneViewModels.Clear();
            
            CreatePlanes();
            CreateSectionPlaneObjects?.Invoke();
            BaseCoreRedrawSurface();
        }
        
        public event CreateSectionPlaneObjectsEventArgs? CreateSectionPlaneObjects;

        /// <summary>
        /// Does nothing when a primary view model already exists. Callers can invoke it every
        /// update.
        /// </summary>
        private protected override void SeriesCreatePrimaryViewModel(int targetSeriesKey)
        {
            if (_seriesModelKeyToPrimaryViewModel.ContainsKey(targetSeriesKey))
            {
                return;
            }
            
            var viewModel = Series3DLibrary.Create3DViewModel(_chartModel.Series[targetSeriesKey]);

            // The library result is cast to the base element type so it fits the shared map. The
            // same object is added to the bound collection.
            _seriesModelKeyToPrimaryViewModel.Add(targetSeriesKey, (BaseSciChartElementViewModel)viewModel);
            RenderableSeries3DViewModels.Add(viewModel);
        }

        /// <summary>
        /// Makes sure the view model exists and its data is current. Then it applies color, marker,
        /// name, skirt, opacity and mesh from the series model. Null means no explicit color
        /// override.
        /// </summary>
        private protected override void SeriesUpdatePrimary(int targetSeriesKey)
        {
            SeriesCreatePrimaryViewModel(targetSeriesKey);
            BaseSeriesUpdatePrimaryData(targetSeriesKey);
            
            Series3DLibrary.Set3DColor(
                _parametricStudyModel, 
                _chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey], 
                null);
            
            Series3DLibrary.Set3DMarker(
                _parametricStudyModel, 
                _chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            
            Series3DLibrary.Set3DName(_chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            
            Series3DLibrary.Set3DSurfaceSkirtVisible(_chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey],
                null);
            
            Series3DLibrary.Set3DSurfaceOpacity(
                _chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey],
                null);
            
            Series3DLibrary.Set3DSurfaceMesh(
                _chartModel.Series[targetSeriesKey], 
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
        }
        
        /// <summary>
        /// When projection is on, each projection index i gets its own view model and data slice.
        /// When it is off, any projection view models are removed.
        /// </summary>
        public override void SeriesUpdateProjection(int targetSeriesKey)
        {
            if (_chartModel.Series[targetSeriesKey].UseProjection)
            {
                if (!_seriesModelKeyToProjectionViewModels.ContainsKey(targetSeriesKey))
                {
                    SeriesCreateProjectionViewModels(targetSeriesKey);
                }

                // Works on a copy so `_currentIndices` stays untouched. The loop replaces only the
                // projection source's index with i.
                var currentIndicesCopy = _currentIndices.ToList();
                var dataSourceName = _parametricStudyModel.RawData
                    .IndependentCollectionNames[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex];

                for (var i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
                {
                    currentIndicesCopy[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex] = i;
                    UpdateDataInternal(targetSeriesKey, currentIndicesCopy, _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);

                    Series3DLibrary.Set3DColor(
                        _parametricStudyModel,
                        _chartModel.Series[targetSeriesKey],
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i],
                        null);
                    
                    Series3DLibrary.Set3DMarker(_parametricStudyModel, 
                        _chartModel.Series[targetSeriesKey],
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);

                    var dataSourceValue = _parametricStudyModel.RawData
                        .IndependentData[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex][0][i];
                    
                    // Each projection is named after the series title plus its source value. For a
                    // title "T", source name "p" and value 3, the name is "T [p=3]".
                    Series3DLibrary.Set3DName($"{_chartModel.Series[targetSeriesKey].Title} [{dataSourceName}={dataSourceValue}]", 
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                    
                    Series3DLibrary.Set3DSurfaceSkirtVisible(_chartModel.Series[targetSeriesKey], 
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i], 
                        null);
                    
                    Series3DLibrary.Set3DSurfaceOpacity(_chartModel.Series[targetSeriesKey], 
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i],
                        null);
                    
                    Series3DLibrary.Set3DSurfaceMesh(_chartModel.Series[targetSeriesKey], 
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
                }
            }
            else
            {
                SeriesDeleteProjectionViewModels(targetSeriesKey);
            }
        }        
        
        /// <summary>
        /// Returns without change for missing or empty indices. It updates the existing data series
        /// in place when one is set; otherwise it builds a new one.
        /// </summary>
        private protected override void UpdateDataInternal(int targetSeriesKeyPrimary, List<int> localIndicies, BaseSciChartElementViewModel baseViewModel)
        {
            var viewModel = (IRenderableSeries3DViewModel)baseViewModel;
            
            if (localIndicies == null || localIndicies.Count == 0 || viewModel == null)
            {
                return;
            }

            if (viewModel.DataSeries != null)
            {
                Series3DLibrary.Update3DDataSeries(targetSeriesKeyPrimary, localIndicies, _chartModel, _parametricStudyModel, viewModel);
            }
            else
            {
                Series3DLibrary.Set3DDataSeries(targetSeriesKeyPrimary, localIndicies, _chartModel, _parametricStudyModel, viewModel);
            }        
        }

        /// <summary>
        /// The primary always gets its model color. Projections sample the colormap by position
        /// when the series is colormapped from an independent source.
        /// </summary>
        public override void SeriesUpdatePrimaryColor(int targetSeriesKey)
        {
            Series3DLibrary.Set3DColor(
                _parametricStudyModel,
                _chartModel.Series[targetSeriesKey],
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey],
                null);
            
            for (var i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                if (_chartModel.Series[targetSeriesKey].ColorSource == SeriesModel.ColorSources.Colormap &&
                    _chartModel.Series[targetSeriesKey].ColormapSourceIsIndependent)
                {
                    // The fraction spreads projections evenly over the colormap. With 5
                    // projections, i = 0..4 gives 0, 0.25, 0.5, 0.75 and 1.
                    var color = Colormapping.GetNearestColormapColor((float)i / (BaseSeriesProjectionCount(targetSeriesKey) - 1), 
                            _chartModel.Series[targetSeriesKey].Colormap);
                    
                    Series3DLibrary.Set3DColor(
                        _parametricStudyModel,
                        _chartModel.Series[targetSeriesKey],
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i],
                        color);
                }
                else
                {
                    Series3DLibrary.Set3DColor(
                        _parametricStudyModel,
                        _chartModel.Series[targetSeriesKey],
                        _seriesModelKeyToProjectionViewModels[targetSeriesKey][i],
                        null);
                }
            }
            
            // Markers are reapplied after the color pass, for the primary and every projection.
            SeriesUpdatePrimaryMarker(targetSeriesKey);
        }

        public override void SeriesUpdatePrimaryMarker(int targetSeriesKey)
        {
            Series3DLibrary.Set3DMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey],
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            
            for (var i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                Series3DLibrary.Set3DMarker(_parametricStudyModel, _chartModel.Series[targetSeriesKey],
                    _seriesModelKeyToProjectionViewModels[targetSeriesKey][i]);
            }
        }

        /// <summary>
        /// Renames only the primary view model. Projection names are set in
        /// `SeriesUpdateProjection`.
        /// </summary>
        public void UpdateSeriesName(int targetSeriesKey)
        {
            Series3DLibrary.Set3DName(_chartModel.Series[targetSeriesKey],
                _seriesModelKeyToPrimaryViewModel[targetSeriesKey]);
            
            RaisePropertyChanged("RenderableSeries3DViewModels");
            UpdateColormapLegends();
        }
        
        /// <summary>
        /// Drops the primary from the bound collection and both key maps, then runs the full base
        /// update.
        /// </summary>
        public void UpdateSeriesDelete(int targetSeriesKey)
        {
            var viewModel = (IRenderableSeries3DViewModel)_seriesModelKeyToPrimaryViewModel[targetSeriesKey];
           
            RenderableSeries3DViewModels.Remove(viewModel);

            _seriesModelKeyToPrimaryViewModel.Remove(targetSeriesKey);
            _seriesModelKeyToProjectionViewModels.Remove(targetSeriesKey);

            BaseCoreUpdateAll();
        }

        /// <summary>
        /// `TryAdd` keeps an existing list, so new view models are appended to it. One view model
        /// is created per projection index, and data is filled later by `SeriesUpdateProjection`.
        /// </summary>
        public override void SeriesCreateProjectionViewModels(int targetSeriesKey)
        {
            var currentIndicesCopy = _currentIndices.ToList();
            
            _seriesModelKeyToProjectionViewModels.TryAdd(targetSeriesKey, new List<BaseSciChartElementViewModel>());
            
            for (var i = 0; i < BaseSeriesProjectionCount(targetSeriesKey); i++)
            {
                currentIndicesCopy[_chartModel.Series[targetSeriesKey].ProjectionDataSourceIndex] = i;
                
                var viewModel = Series3DLibrary.Create3DViewModel(_chartModel.Series[targetSeriesKey]);
                _seriesModelKeyToProjectionViewModels[targetSeriesKey].Add((BaseSciChartElementViewModel)viewModel);

                RenderableSeries3DViewModels.Add(viewModel);
            }
        }

        /// <summary>
        /// Does nothing when the series has no projection entry.
        /// </summary>
        public override void SeriesDeleteProjectionViewModels(int targetSeriesKey)
        {
            if (!_seriesModelKeyToProjectionViewModels.TryGetValue(targetSeriesKey, out var viewModels))
            {
                return;
            }
            
            foreach (var viewModel in viewModels)
            {
                RenderableSeries3DViewModels.Remove((IRenderableSeries3DViewModel)viewModel);
            }

            _seriesModelKeyToProjectionViewModels.Remove(targetSeriesKey);
        }

        #endregion

        #region Slicer Updates

        private bool SlicerIsDependent(int axisKey)
        {
            return _chartModel.Axes[axisKey].AxisType == AxisModel.AxisTypes.Y;
        }

        /// <summary>
        /// Matches a plane to a target when the data source is the same and the axis kind fits. X
        /// and Z fit an independent target; Y fits a dependent one. So (source 1, X axis) matches
        /// independent source 1 but not dependent source 1.
        /// </summary>
        private bool SlicerKeyMatchesTarget(int slicerDataSourceIndex, int slicerAxisKey, int targetDataSourceIndex, bool targetIsDependent)
        {
            var axis = _chartModel.Axes[slicerAxisKey];

            if (slicerDataSourceIndex != targetDataSourceIndex)
                return false;

            return (axis.AxisType == AxisModel.AxisTypes.X && !targetIsDependent) ||
                   (axis.AxisType == AxisModel.AxisTypes.Y && targetIsDependent) ||
                   (axis.AxisType == AxisModel.AxisTypes.Z && !targetIsDependent);
        }

        /// <summary>
        /// The query is lazy and runs again on each enumeration. Callers here change only plane
        /// properties during the loop, never the dictionary keys.
        /// </summary>
        private IEnumerable<(int, int)> SlicerMatchingTargets(bool isDependent, int targetDataSourceIndex )
        {
            return _sectionPlanes.Keys.Where((slicerKey) => SlicerKeyMatchesTarget(slicerKey.Item1, slicerKey.Item2, targetDataSourceIndex, isDependent));
        }

        /// <summary>
        /// Sets each matching plane from the show-slicer flag of the target's class, then redraws
        /// once.
        /// </summary>
        public override void SlicerUpdateVisibility(bool isDependent, int targetDataSourceIndex)
        {
            var targets = SlicerMatchingTargets(isDependent, targetDataSourceIndex);

            foreach (var target in targets)
            {
                _sectionPlanes[target].Visible =
                    isDependent
                        ? _parametricStudyModel.ShowSlicersDependent[targetDataSourceIndex]
                        : _parametricStudyModel.ShowSlicersIndependent[targetDataSourceIndex];
            }

            BaseCoreRedrawSurface();
        }

        /// <summary>
        /// Repeats the position rule of `CreatePlane` for existing planes. It does not redraw.
        /// </summary>
        public void UpdateSlicerPosition(bool isDependent, int targetDataSourceIndex)
        {
            if (_currentIndices == null)
                return;

            var targets = SlicerMatchingTargets(isDependent, targetDataSourceIndex);

            foreach (var target in targets)
            {
                switch (_chartModel.Axes[target.Item2].AxisType)
                {
                    case AxisModel.AxisTypes.X:
                    case AxisModel.AxisTypes.Z:
                    {
                        _sectionPlanes[target].Position =
                            _parametricStudyModel.RawData
                                .IndependentData[target.Item1][0][_currentIndices[target.Item1]];

                        break;
                    }

                    case AxisModel.AxisTypes.Y:
                    {
                        // The dependent point is computed again for each Y-axis plane in the loop.
                        var point = _parametricStudyModel.GetDependentPoint(_currentIndices);
                        var v = point[target.Item1];

                        _sectionPlanes[target].Position = v;
                        break;
                    }

                    default:
                        throw new InvalidOperationException();
                }
            }
        }

        /// <summary>
        /// Each key triggers `UpdateSlicerColor` for its whole group. Planes sharing a data source
        /// and class are set more than once to the same color; the result equals a single pass.
        /// </summary>
        public override void SlicerUpdateAllColors()
        {
            foreach (var key in _sectionPlanes.Keys)
            {
                var dataSourceIndex = key.Item1;
                var axisKey = key.Item2;
                
                UpdateSlicerColor(SlicerIsDependent(axisKey), dataSourceIndex);
            }
            
            BaseCoreRedrawSurface();
        }
        
        /// <summary>
        /// Colors come from the dependent or independent color list by data source index, matching
        /// the choice made in `CreatePlane`.
        /// </summary>
        public void UpdateSlicerColor(bool isDependent, int targetDataSourceIndex)
        {
            var targets = SlicerMatchingTargets(isDependent, targetDataSourceIndex);

            foreach (var target in targets)
            {
                _sectionPlanes[target].Color = isDependent
                    ? _parametricStudyModel.DependentColors[target.Item1].ToMediaColor()
                    : _parametricStudyModel.IndependentColors[target.Item1].ToMediaColor();
            }
        }

        /// <summary>
        /// Walks every plane key and repositions its group from `_currentIndices`. No redraw
        /// follows here.
        /// </summary>
        private protected override void SlicerUpdateAllPositions()
        {
            foreach (var key in _sectionPlanes.Keys)
            {
                var dataSourceIndex = key.Item1;
                var axisKey = key.Item2;
                
                UpdateSlicerPosition(SlicerIsDependent(axisKey), dataSourceIndex);
            }
        }

        #endregion
    }
}
