/*
 * Builds and maintains the explorer tree for the loaded model. The tree is a flat BindingList of
 * TreeViewItem nodes, one per chart, per axes or series header and per axis or series. The nodes
 * are linked into a hierarchy through each node's ItemKey and ParentItemKey. BuildTree rebuilds
 * the list and a key lookup from MainViewModel.GlobalModel. The SelectedItem setter pushes a tree
 * selection into MainViewModel's selected chart, axis and series, then has every node recompute
 * IsSelected. ChangeSelection and RefreshName let outside code act on one node by type and keys,
 * and three flags guard the work during selecting, building and suspended builds. Expanding or
 * collapsing a chart or header node is written back to that chart's model through a static
 * MainViewModel reference.
 */
using ParametricDataDotNetStandard.Model;
using System.Collections.Generic;
using System.ComponentModel;
using System;
using Viewer.Generic;
using Viewer.ViewModel.Main;
using System.Windows.Media;
using System.Windows;

namespace Viewer.ViewModel
{
    internal class ExplorerViewModel : ViewModelBase
    {
        /// <summary>
        /// One node of the explorer tree. Nodes hold no children; the tree shape comes from
        /// ParentItemKey naming another node's ItemKey, or ROOT for top-level nodes. Which of
        /// ChartKey, AxisKey and SeriesKey are set depends on ItemType, as BuildTree fills them.
        /// </summary>
        internal class TreeViewItem : ViewModelBase
        {
            /// <summary>
            /// Shared by every TreeViewItem and set by SetMainViewModel; ShowExpanded uses it to
            /// reach the chart models, so it refers to whichever MainViewModel was last passed to
            /// an ExplorerViewModel constructor.
            /// </summary>
            static MainViewModel? s_mainViewModel;
            string? _name;
            bool _isSelected;
            bool _showExpanded;

            /// <summary>
            /// Model is the top node shown in dev mode and Chart is a chart. AxisHeader and
            /// SeriesHeader are the grouping nodes under a chart, and Axis and Series are the
            /// leaves under those headers.
            /// </summary>
            public enum ItemTypes
            {
                Model,
                Chart,
                AxisHeader,
                Axis,
                SeriesHeader,
                Series
            }

            internal TreeViewItem()
            {
            }

            /// <summary>
            /// Key built by GetItemKey, for example "Axis:3:1" for axis 1 of chart 3; it is also
            /// this node's key in ExplorerViewModel's lookup dictionary.
            /// </summary>
            public string ItemKey
            { get; set; }
            /// <summary>
            /// ItemKey of the parent node, or ROOT for the Model and Chart nodes.
            /// </summary>
            public string ParentItemKey
            { get; set; }
            public string? Name
            {
                get { return _name; }
                set
                {
                    if (_name == value) return;
                    _name = value;
                    RaisePropertyChanged(nameof(Name));
                }
            }
            /// <summary>
            /// True only for the two grouping nodes, which carry a chart key but neither an axis
            /// nor a series key.
            /// </summary>
            public bool IsHeader
            {
                get
                {
                    switch (ItemType)
                    {
                        case ItemTypes.AxisHeader:
                        case ItemTypes.SeriesHeader: return true;
                        default: return false;
                    }
                }
            }
            public ItemTypes ItemType
            { get; set; }
            public int? AxisKey
            { get; set; }
            public int? SeriesKey
            { get; set; }
            public int? ChartKey
            { get; set; }
            public bool IsSelected
            {
                get
                {
                    return _isSelected;
                }
                set
                {
                    if (value != _isSelected)
                    {
                        _isSelected = value;
                        RaisePropertyChanged(nameof(IsSelected));
                    }
                }
            }
            /// <summary>
            /// BuildTree sets an icon only on Series nodes, chosen from the series type; all other
            /// nodes get null.
            /// </summary>
            public ImageSource? Image
            { get; set; }
            public bool FlagForRemoval
            { get; set; }

            /// <summary>
            /// Re-reads the display title from the chart model for Chart, Axis and Series nodes,
            /// using the node's keys as indexes into ChartData, Axes and Series. Model gets a fixed
            /// name and header names stay as built. Unlike RefreshSelection, it does no ContainsKey
            /// check before indexing.
            /// </summary>
            internal void RefreshName(MainViewModel viewModel)
            {
                if (viewModel == null || viewModel.GlobalModel == null) return;
                switch (ItemType)
                {
                    case ItemTypes.Model:
                        Name = "Model";
                        break;

                    case ItemTypes.Chart:
                        Name = viewModel.GlobalModel.ChartData[ChartKey!.Value].TitleWithKey;
                        break;

                    case ItemTypes.AxisHeader:
                        break;

                    case ItemTypes.Axis:
                        Name = viewModel.GlobalModel.ChartData[ChartKey!.Value].Axes[AxisKey!.Value].TitleWithKey;
                        break;

                    case ItemTypes.SeriesHeader:
                        break;

                    case ItemTypes.Series:
                        Name = viewModel.GlobalModel.ChartData[ChartKey!.Value].Series[SeriesKey!.Value].TitleWithKey;
                        break;

                    default:
                        throw new NotImplementedException();
                }
            }

            /// <summary>
            /// Recomputes IsSelected by comparing the model object this node points to with
            /// MainViewModel's SelectedChart, SelectedAxis or SelectedSeries. Each check first
            /// confirms the keys exist with ContainsKey, so a node whose chart or child is gone
            /// simply becomes unselected. Model and header nodes always end unselected.
            /// </summary>
            internal void RefreshSelection(MainViewModel viewModel)
            {
                if (viewModel == null || viewModel.GlobalModel == null) return;
                // Raises a notification unconditionally before the value is recomputed; the
                // IsSelected setter below raises again only when the value actually changes.
                RaisePropertyChanged(nameof(IsSelected));
                IsSelected = false;
                switch (ItemType)
                {
                    case ItemTypes.Model:
                        break;

                    case ItemTypes.Chart:
                        IsSelected = ChartKey.HasValue &&
                            viewModel.GlobalModel.ChartData.ContainsKey(ChartKey.Value) &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value] == viewModel.SelectedChart;
                        break;

                    case ItemTypes.AxisHeader:
                        break;

                    case ItemTypes.Axis:
                        // Needs both the owning chart to be SelectedChart and the axis object to
                        // equal SelectedAxis, so the same axis key under a different chart does
                        // not match.
                        IsSelected = ChartKey.HasValue &&
                            viewModel.GlobalModel.ChartData.ContainsKey(ChartKey.Value) &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value] == viewModel.SelectedChart &&
                            AxisKey.HasValue &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value].Axes.ContainsKey((int)AxisKey) &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value].Axes[(int)AxisKey] ==
                            viewModel.SelectedAxis;
                        break;

                    case ItemTypes.SeriesHeader:
                        break;

                    case ItemTypes.Series:
                        // Same rule as for axes: the owning chart must be SelectedChart and the
                        // series object must equal SelectedSeries.
                        IsSelected = ChartKey.HasValue &&
                            viewModel.GlobalModel.ChartData.ContainsKey(ChartKey.Value) &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value] == viewModel.SelectedChart &&
                            SeriesKey.HasValue &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value].Series.ContainsKey(SeriesKey.Value) &&
                            viewModel.GlobalModel.ChartData[ChartKey!.Value].Series[(int)SeriesKey] ==
                            viewModel.SelectedSeries;
                        break;

                    default:
                        throw new NotImplementedException();
                }
            }

            /// <summary>
            /// Called by the ExplorerViewModel constructor before BuildTree, so the ShowExpanded
            /// values assigned during the build already write through to the chart models.
            /// </summary>
            public static void SetMainViewModel(MainViewModel mainViewModel)
            {
                s_mainViewModel = mainViewModel;
            }

            /// <summary>
            /// A change on a Chart, AxisHeader or SeriesHeader node is copied into that chart
            /// model's ShowChartExpandedInExplorer, ShowAxesExpandedInExplorer or
            /// ShowSeriesExpandedInExplorer flag. BuildTree reads these flags back, so expansion
            /// carries over to the next rebuild.
            /// </summary>
            public bool ShowExpanded
            {
                get => _showExpanded;
                set
                {
                    if (_showExpanded != value)
                    {
                        _showExpanded = value;
                        // Returns before the notification when there is no model or no chart key,
                        // as for the Model node; the new value is still stored.
                        if (s_mainViewModel == null || s_mainViewModel.GlobalModel == null || ChartKey == null) return;
                        switch (this.ItemType)
                        {
                            case ItemTypes.Chart:
                                s_mainViewModel.GlobalModel.ChartData[this.ChartKey.Value].ShowChartExpandedInExplorer = _showExpanded;
                                break;
                            case ItemTypes.AxisHeader:
                                s_mainViewModel.GlobalModel.ChartData[this.ChartKey.Value].ShowAxesExpandedInExplorer = _showExpanded;
                                break;
                            case ItemTypes.SeriesHeader:
                                s_mainViewModel.GlobalModel.ChartData[this.ChartKey.Value].ShowSeriesExpandedInExplorer = _showExpanded;
                                break;
                        }
                        RaisePropertyChanged(nameof(ShowExpanded));
                    }
                }
            }
        }

        /// <summary>
        /// True while the SelectedItem setter pushes a selection into MainViewModel;
        /// ChangeSelection ignores any call made during that window instead of re-entering the
        /// setter.
        /// </summary>
        private bool _selectedItemChanging = false;
        /// <summary>
        /// True while BuildTree replaces TreeData; the SelectedItem setter returns early during
        /// that time.
        /// </summary>
        private bool _treeBuilding = false;
        /// <summary>
        /// Set by SuspendBuild; BuildTree does nothing while it is true.
        /// </summary>
        private bool _suspendBuild = false;
        /// <summary>
        /// Maps each ItemKey to its node so RefreshName and ChangeSelection can find a node from
        /// its type and keys; it is replaced together with TreeData on every build.
        /// </summary>
        private Dictionary<string, TreeViewItem> _keyedItemDict;

        const string ROOT = "ROOT";
        private readonly MainViewModel _mainViewModel;

        /// <summary>
        /// While suspended, BuildTree returns at once; ResumeBuild clears the flag and rebuilds
        /// once. There is no nesting count, so a single ResumeBuild ends any number of SuspendBuild
        /// calls.
        /// </summary>
        public void SuspendBuild()
        {
            _suspendBuild = true;
        }

        public void ResumeBuild()
        {
            _suspendBuild = false;
            BuildTree();
        }

        /// <summary>
        /// All nodes in build order; BuildTree replaces the whole list and then raises a change for
        /// this property.
        /// </summary>
        public BindingList<TreeViewItem> TreeData
        { get; set; }

        /// <summary>
        /// _lastSelectedItem holds what SelectedItem was before the latest assignment;
        /// MouseDownExecute compares the two node types.
        /// </summary>
        private TreeViewItem? _lastSelectedItem = null;
        private TreeViewItem? _selectedItem = null;
        public TreeViewItem? SelectedItem
        {
            get
            {
                return _selectedItem;
            }
            set
            {
                // Recorded before the checks below, so even an ignored assignment overwrites it.
                // Assigning the current value again makes _lastSelectedItem equal the current
                // node, and MouseDownExecute then sees the same type.
                _lastSelectedItem = _selectedItem;
                // Ignored without a MainViewModel, when the value is unchanged, or while BuildTree
                // is running.
                if (_mainViewModel == null || value == _selectedItem || _treeBuilding) return;
                _selectedItemChanging = true;
                _selectedItem = value;
                RaisePropertyChanged(nameof(SelectedItem));
                if (_selectedItem != null && _mainViewModel.GlobalModel != null)
                {
                    var selectedChartKey = _mainViewModel.SelectedChart?.ChartKey;
                    var selectedAxisKey = _mainViewModel.SelectedAxis?.AxisKey;
                    var selectedSeriesKey = _mainViewModel.SelectedSeries?.SeriesKey;
                    var newSelectionChartKey = _selectedItem.ChartKey;
                    var newSelectionAxisKey = _selectedItem.AxisKey;
                    var newSelectionSeriesKey = _selectedItem.SeriesKey;
                    // A node without a chart key is the Model node, which clears the chart
                    // selection.
                    if (newSelectionChartKey == null)
                    {
                        _mainViewModel.SelectedChart = null;
                    }
                    else
                    {
                        // The chart selection changes only when the chart key differs, so picking
                        // another node of the same chart keeps SelectedChart.
                        if (selectedChartKey != newSelectionChartKey)
                        {
                            _mainViewModel.SelectedChart = _mainViewModel.GlobalModel.ChartData[(int)newSelectionChartKey];
                        }
                        // Only Axis and Series nodes set exactly one child key; Chart and header
                        // nodes set neither and change only the chart. The child is looked up in
                        // the SelectedChart set just above. Example: picking node Series:2:5 while
                        // chart 1 is selected sets SelectedChart to chart 2, then SelectedSeries
                        // to its series 5.
                        if (newSelectionAxisKey == null && newSelectionSeriesKey != null)
                        {
                            if (newSelectionSeriesKey != selectedSeriesKey)
                            {
                                _mainViewModel.SelectedSeries = _mainViewModel.SelectedChart?.Series[(int)newSelectionSeriesKey];
                            }
                        }
                        else if (newSelectionAxisKey != null && newSelectionSeriesKey == null)
                        {
                            if (newSelectionAxisKey != selectedAxisKey)
                            {
                                _mainViewModel.SelectedAxis = _mainViewModel.SelectedChart?.Axes[(int)newSelectionAxisKey];
                            }
                        }
                    }
                }
                else
                {
                    // Clearing the tree selection clears all three selections in MainViewModel.
                    _mainViewModel.SelectedChart = null;
                    _mainViewModel.SelectedAxis = null;
                    _mainViewModel.SelectedSeries = null;
                }
                _selectedItemChanging = false; // Only fire viewmodel change events when user selects
                // Every node recomputes IsSelected from the new MainViewModel state, which also
                // unselects the previously selected node.
                foreach (var item in TreeData)
                {
                    item.RefreshSelection(_mainViewModel);
                }
            }
        }

        /// <summary>
        /// Re-reads the title of the node identified by type and keys; GetItemKey ignores childKey
        /// for Chart, AxisHeader and SeriesHeader. The dictionary indexer throws
        /// KeyNotFoundException when no such node was built, since the ?. only covers a null entry.
        /// </summary>
        public void RefreshName(TreeViewItem.ItemTypes itemType,
            int chartKey, int childKey)
        {
            if (_mainViewModel == null) return;
            _keyedItemDict[GetItemKey(itemType, chartKey, childKey)]?.RefreshName(_mainViewModel);
        }

        /// <summary>
        /// Selects the node for the given type and keys through the SelectedItem setter. The call
        /// is ignored while that setter is running, and like RefreshName it throws when no node has
        /// that key.
        /// </summary>
        public void ChangeSelection(TreeViewItem.ItemTypes itemType,
            int chartKey, int childKey)
        {
            if (_selectedItemChanging) return;
            SelectedItem = _keyedItemDict[GetItemKey(itemType, chartKey, childKey)];
        }

        /// <summary>
        /// Builds the unique key of a node from its type and keys, such as "Model:", "Chart:3",
        /// "AxisHeader:3", "SeriesHeader:3", "Axis:3:1" or "Series:3:5". A key the type needs but
        /// that is null throws ArgumentException; keys the type does not use are ignored.
        /// </summary>
        private static string GetItemKey(TreeViewItem.ItemTypes itemType, int? chartKey, int? childKey)
        {
            string key = itemType.ToString() + ":";
            switch (itemType)
            {
                case TreeViewItem.ItemTypes.Model:
                    key += "";
                    break;
                case TreeViewItem.ItemTypes.Chart:
                    if (chartKey.HasValue) key += chartKey.Value.ToString();
                    else throw new ArgumentException("chartKey cannot be null if type is Chart", nameof(chartKey));
                    break;
                case TreeViewItem.ItemTypes.AxisHeader:
                    if (chartKey.HasValue) key += chartKey.Value.ToString();
                    else throw new ArgumentException("chartKey cannot be null if type is AxisHeader", nameof(chartKey));
                    break;
                case TreeViewItem.ItemTypes.Axis:
                    if (childKey.HasValue && chartKey.HasValue) key += chartKey.Value.ToString() + ":" + childKey.Value.ToString();
                    else throw new ArgumentException("neither childKey nor chartKey can be null if type is Axis", nameof(childKey));
                    break;
                case TreeViewItem.ItemTypes.SeriesHeader:
                    if (chartKey.HasValue) key += chartKey.Value.ToString();
                    else throw new ArgumentException("chartKey cannot be null if type is SeriesHeader", nameof(chartKey));
                    break;
                case TreeViewItem.ItemTypes.Series:
                    if (childKey.HasValue && chartKey.HasValue) key += chartKey.Value.ToString() + ":" + childKey.Value.ToString();
                    else throw new ArgumentException("neither childKey nor chartKey can be null if type is Series", nameof(childKey));
                    break;
                default:
                    throw new NotImplementedException();
            }
            return key;
        }

        /// <summary>
        /// Rebuilds every node from GlobalModel.ChartData in depth-first order. That is the Model
        /// node in dev mode, then per chart the chart node, an Axes header with its axes if the
        /// chart has axes, and a Series header with its series if it has series. New list and
        /// dictionary objects replace the old ones, and Dictionary.Add throws if two nodes produce
        /// the same key.
        /// </summary>
        public void BuildTree()
        {
            if (_mainViewModel == null || _mainViewModel.GlobalModel == null || _suspendBuild) return;
            // Keeps the SelectedItem setter from acting while the old list is being replaced.
            _treeBuilding = true;
            _keyedItemDict = new Dictionary<string, TreeViewItem>();
            TreeData = new BindingList<TreeViewItem>();
            string key;
            TreeViewItem treeItem;
            if (_mainViewModel.GlobalDevMode)
            {
                key = GetItemKey(TreeViewItem.ItemTypes.Model, null, null);
                treeItem = new TreeViewItem
                {
                    ItemType = TreeViewItem.ItemTypes.Model,
                    ItemKey = key,
                    ParentItemKey = ROOT,
                    ChartKey = null,
                    SeriesKey = null,
                    AxisKey = null,
                    Name = "Model",
                    ShowExpanded = false,
                    Image = null
                };
                TreeData.Add(treeItem);
                _keyedItemDict.Add(key, treeItem);
            }
            foreach (ChartModel chartModel in _mainViewModel.GlobalModel.ChartData.Values)
            {
                // Chart nodes are top-level; their expansion comes from the chart model and their
                // selection from MainViewModel's selected chart key.
                key = GetItemKey(TreeViewItem.ItemTypes.Chart, chartModel.ChartKey, null);
                treeItem = new TreeViewItem
                {
                    ItemType = TreeViewItem.ItemTypes.Chart,
                    ItemKey = key,
                    ParentItemKey = ROOT,
                    ChartKey = chartModel.ChartKey,
                    SeriesKey = null,
                    AxisKey = null,
                    Name = chartModel.TitleWithKey,
                    ShowExpanded = chartModel.ShowChartExpandedInExplorer,
                    IsSelected = chartModel.ChartKey == _mainViewModel.SelectedChartKey,
                    Image = null
                };
                TreeData.Add(treeItem);
                _keyedItemDict.Add(key, treeItem);
                // A chart with no axes gets no Axes header, and one with no series gets no Series
                // header.
                if (chartModel.Axes.Count > 0)
                {
                    var headerKey = GetItemKey(TreeViewItem.ItemTypes.AxisHeader, chartModel.ChartKey, null);
                    var headerTreeItem = new TreeViewItem
                    {
                        ItemType = TreeViewItem.ItemTypes.AxisHeader,
                        ItemKey = headerKey,
                        ParentItemKey = key,
                        ChartKey = chartModel.ChartKey,
                        SeriesKey = null,
                        AxisKey = null,
                        Name = "Axes",
                        ShowExpanded = chartModel.ShowAxesExpandedInExplorer,
                        IsSelected = false,
                        Image = null
                    };
                    TreeData.Add(headerTreeItem);
                    _keyedItemDict.Add(headerKey, headerTreeItem);
                    foreach (var axis in chartModel.Axes.Values)
                    {
                        string itemKey = GetItemKey(TreeViewItem.ItemTypes.Axis, chartModel.ChartKey, axis.AxisKey);
                        treeItem = new TreeViewItem
                        {
                            ItemType = TreeViewItem.ItemTypes.Axis,
                            ItemKey = itemKey,
                            ParentItemKey = headerKey,
                            ChartKey = chartModel.ChartKey,
                            SeriesKey = null,
                            AxisKey = axis.AxisKey,
                            Name = axis.TitleWithKey,
                            ShowExpanded = false,
                            IsSelected = chartModel.ChartKey == _mainViewModel.SelectedChartKey &&
                                axis.AxisKey == _mainViewModel.SelectedAxisKey,
                            Image = null
                        };
                        TreeData.Add(treeItem);
                        _keyedItemDict.Add(itemKey, treeItem);
                    }
                }
                if (chartModel.Series.Count > 0)
                {
                    var headerKey = GetItemKey(TreeViewItem.ItemTypes.SeriesHeader, chartModel.ChartKey, null);
                    var headerTreeItem = new TreeViewItem
                    {
                        ItemType = TreeViewItem.ItemTypes.SeriesHeader,
                        ItemKey = headerKey,
                        ParentItemKey = key,
                        ChartKey = chartModel.ChartKey,
                        SeriesKey = null,
                        AxisKey = null,
                        Name = "Series",
                        ShowExpanded = chartModel.ShowSeriesExpandedInExplorer,
                        Image = null
                    };
                    TreeData.Add(headerTreeItem);
                    _keyedItemDict.Add(headerKey, headerTreeItem);
                    foreach (var series in chartModel.Series.Values)
                    {
                        // Icon chosen by series type; a type with no case here throws
                        // NotImplementedException and stops the build.
                        ImageSource? image;
                        switch (series.SeriesType)
                        {
                            case SeriesModel.SeriesTypes.Line:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartLine.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Area:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartArea.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Column:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartColumn.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Bubble:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartBubble.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Contour:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartContour.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Heatmap:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartHeatmap.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Scatter3D:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\Chart3DScatter.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Column3D:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\Chart3DColumn.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Waterfall3D:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartWaterfall.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Surface3D:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\ChartSurface.svg", new Size(16, 16)
                                    );
                                break;
                            case SeriesModel.SeriesTypes.Bubble3D:
                                image = LoadResource.LoadSvg(
                                    @"\Resources\Icons\Chart3DBubble.svg", new Size(16, 16)
                                    );
                                break;
                            default:
                                throw new NotImplementedException();
                        }
                        var itemKey = GetItemKey(TreeViewItem.ItemTypes.Series, chartModel.ChartKey, series.SeriesKey);
                        treeItem = new TreeViewItem
                        {
                            ItemType = TreeViewItem.ItemTypes.Series,
                            ItemKey = itemKey,
                            ParentItemKey = headerKey,
                            ChartKey = chartModel.ChartKey,
                            SeriesKey = series.SeriesKey,
                            AxisKey = null,
                            Name = series.TitleWithKey,
                            ShowExpanded = false,
                            IsSelected = chartModel.ChartKey == _mainViewModel.SelectedChartKey &&
                                series.SeriesKey == _mainViewModel.SelectedSeriesKey,
                            Image = image
                        };
                        TreeData.Add(treeItem);
                        _keyedItemDict.Add(itemKey, treeItem);
                    }
                }
            }
            // Raised only after the loop, so bindings switch to the finished list in one step.
            RaisePropertyChanged(nameof(TreeData));
            _treeBuilding = false;
        }

        /// <summary>
        /// Without a MainViewModel, _mainViewModel stays null, so BuildTree, the SelectedItem
        /// setter and MouseDownExecute do nothing. The empty list and dictionary keep bindings and
        /// lookups from meeting null.
        /// </summary>
        public ExplorerViewModel()
        {
            _keyedItemDict = new Dictionary<string, TreeViewItem>();
            TreeData = new BindingList<TreeViewItem>();
        }

        /// <summary>
        /// Sets the static MainViewModel used by every TreeViewItem before the first build, so the
        /// ShowExpanded values assigned in BuildTree write through to the chart models.
        /// </summary>
        public ExplorerViewModel(MainViewModel mainViewModel)
            : this()
        {
            _mainViewModel = mainViewModel;
            TreeViewItem.SetMainViewModel(mainViewModel);
            BuildTree();
        }

        /// <summary>
        /// Created on first access and reused after that.
        /// </summary>
        private RelayCommand? _mouseDown;
        public RelayCommand MouseDown
        {
            get
            {
                if (_mouseDown == null)
                {
                    _mouseDown = new RelayCommand(MouseDownExecute);
                }
                return _mouseDown;
            }
        }
        /// <summary>
        /// Switches the ribbon to the page for the selected node's type, but only when that type
        /// differs from the previous selection's type, so moving between nodes of one type keeps
        /// the current page. Nothing happens until there has been a previous selection.
        /// </summary>
        public void MouseDownExecute()
        {
            if (_mainViewModel == null || SelectedItem == null || _lastSelectedItem == null) return;
            if (_lastSelectedItem.ItemType == SelectedItem.ItemType) return;
            _mainViewModel.GlobalRibbonSelectedPageName = SelectedItem.ItemType switch
            {
                TreeViewItem.ItemTypes.Model => "Home",
                TreeViewItem.ItemTypes.Chart => "Chart",
                TreeViewItem.ItemTypes.AxisHeader => "Axis",
                TreeViewItem.ItemTypes.Axis => "Axis",
                TreeViewItem.ItemTypes.SeriesHeader => "Series",
                TreeViewItem.ItemTypes.Series => "Series",
                _ => "Home",
            };
        }
    }
}
