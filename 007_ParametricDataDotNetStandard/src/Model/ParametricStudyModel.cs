/*
 * Stores a parametric study's raw sweep results, the statistics derived from them, display state
 * and a set of charts, and builds chart axes and series over that data. ProcessData must run once
 * after RawData is loaded: it fills the colors, slicer flags, index strides, per-parameter
 * minimums and maximums and uniformity flags that charting and lookups read.
 * CreateNewChartOrAddToExistingChart passes its arguments through the static check methods, which
 * all append to one shared error list, and throws if any check failed. It then forms every (x, z)
 * index pair and crosses each pair with every y index, making one series per combination. Runs are
 * stored in row-major order with the last independent varying fastest, and IndexOffsets,
 * GetDependentIndex and GetRunIndependentIndices convert between a run number and its
 * per-independent sweep indices.
 */
using ParametricDataDotNetStandard.Generic;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Text;

using System.Xml;

#region Namespace Dependencies
using System.Drawing; //Color
using System.Xml.Serialization; // XmlSerializer
using System.Data;
#endregion
namespace ParametricDataDotNetStandard.Model
{
    /// <summary>
    /// Most members read RawData and ProcessedData directly and assume ProcessData has already
    /// filled the derived lists and IndexOffsets.
    /// </summary>
    public class ParametricStudyModel
    {
        #region Properties
        /// <summary>
        /// Data model version, written into the run setup text by GetFormattedRunSetupInformation.
        /// </summary>
        public Version Version { get; set; } = new Version(1, 0);
        public StudyInfoModel StudyInfo { get; set; } = new StudyInfoModel();
        public RawDataModel RawData { get; set; } = new RawDataModel();
        public ProcessedDataModel ProcessedData { get; set; } = new ProcessedDataModel();
        public AppSettingsModel AppSettings { get; set; } = new AppSettingsModel();


        /// <summary>
        /// Holds one flag per independent (and, on the next line, one per dependent), each appended
        /// as false by ProcessData, so entry i belongs to independent i or dependent i.
        /// </summary>
        public List<bool> ShowSlicersIndependent { get; set; } = new List<bool>();
        public List<bool> ShowSlicersDependent { get; set; } = new List<bool>();
        /// <summary>
        /// Holds one sweep-value index per independent and is reset to all zeros by ProcessData; it
        /// has the shape GetDependentPoint expects.
        /// </summary>
        public List<int> CurrentIndIndices { get; set; } = new List<int>();
        /// <summary>
        /// Holds the run-order stride of each independent, filled by CalculateIndexOffsets; for
        /// sweep counts [2,3,4] it is [12,4,1].
        /// </summary>
        public List<int> IndexOffsets { get; set; } = new List<int>();
        /// <summary>
        /// Indexed by independent number, and DependentColors by dependent number;
        /// CreateNewChartOrAddToExistingChart reads DependentColors[yIndex] for each series' color.
        /// </summary>
        public List<Color> IndependentColors { get; set; } = new List<Color>();
        public List<Color> DependentColors { get; set; } = new List<Color>();

        // All the graph data
        public Dictionary<int, ChartModel> ChartData { get; set; } = new Dictionary<int, ChartModel>();

        /// <summary>
        /// A null value means no chart is selected; otherwise the value is a key into ChartData.
        /// </summary>
        public int? SelectedChartKey { get; set; }

        public int? SelectedAxisKey { get; set; }

        public int? SelectedSeriesKey { get; set; }
        #endregion
        #region Methods
        public override string ToString()
        {
            PropertyPrinter.Reset();
            return PropertyPrinter.AllPropsToString(typeof(ParametricStudyModel), this);
        }

        /// <summary>
        /// Adds a chart to those being managed
        /// </summary>
        /// <param name="chart"></param>
        public void AddChart(ChartModel chart)
        {
            // Keys are never reused: with existing keys {0, 3} the next key is 4, and an empty
            // dictionary starts at 0.
            int newKey = ChartData.Count == 0 ? 0 : ChartData.Keys.Max() + 1;
            // Writes the key into the chart itself, so ChartKey and the dictionary key stay equal.
            chart.ChartKey = newKey;
            ChartData.Add(newKey, chart);
        }

        /// <summary>
        /// Creates a new chart or adds series to an existing chart in ChartData
        /// </summary>
        /// <param name="seriesType"></param>
        /// <param name="xAxisCreationHelpers"></param>
        /// <param name="yAxisCreationHelpers"></param>
        /// <param name="createNewChart"></param>
        /// <param name="targetChartKey">only checked if createNewChart == false</param>
        /// <param name="zDataSourceIndices">if seriestype is scatterOnXYZ</param>
        /// <param name="bubbleDataSourceIndex">if seriestype allows bubbles, else -1</param>
        /// <param name="useColormap"></param>
        /// <param name="colormapDataSourceIndex"></param>
        /// <param name="useProjection"></param>
        /// <param name="projectionDataSourceIndex"></param>
        /// <param name="stackSeries"></param>
        /// <returns></returns>
        public ChartModel CreateNewChartOrAddToExistingChart(
            SeriesModel.SeriesTypes seriesType, 
            List<AxisCreationHelper> xAxisCreationHelpers, 
            List<AxisCreationHelper> yAxisCreationHelpers,
            bool createNewChart,
            int targetChartKey = -1,
            List<int> zDataSourceIndices = null,
            int bubbleDataSourceIndex = -1,
            bool useColormap = false,
            int colormapDataSourceIndex = -1,
            bool useProjection = false,
            int projectionDataSourceIndex = -1,
            bool stackSeries = false
            )
        {

            // Run checks
            var maxIndependentIndex = RawData.IndependentData.Count - 1;
            // The maximum valid indices are count minus one, so with no dependents this is -1 and
            // any y index fails YDependentsChecks.
            var maxDependentIndex = RawData.DependentParameterNames.Count - 1;

            // Every check appends to this one list instead of throwing, so the caller gets all
            // failures at once in a single exception.
            var errors = new List<string>();

            // The checks only test upper bounds, required/forbidden combinations and uniformity;
            // negative x, y or z indices are not rejected here.
            UniformDataCheck(this,
                seriesType, xAxisCreationHelpers, zDataSourceIndices,
                errors);
            XIndependentsChecks(seriesType, createNewChart, xAxisCreationHelpers,
                maxIndependentIndex, errors);
            ZIndependentChecks(seriesType, xAxisCreationHelpers, zDataSourceIndices,
                maxIndependentIndex, errors);
            ProjectionChecks(seriesType, xAxisCreationHelpers, zDataSourceIndices,
                projectionDataSourceIndex, useProjection, maxIndependentIndex, errors);

            YDependentsChecks(seriesType, createNewChart, yAxisCreationHelpers,
                maxDependentIndex, errors);
            BubbleSizeChecks(seriesType, bubbleDataSourceIndex, maxDependentIndex, errors);
            ColormapChecks(seriesType, colormapDataSourceIndex, useColormap,
                maxDependentIndex, errors);

            SeriesStackingChecks(seriesType, stackSeries, errors);

            // Validation happens before the chart is fetched or created, so a failed call leaves
            // the existing chart and ChartData unchanged.
            if (errors.Count > 0)
            {
                throw new InvalidOperationException("One or more chart creation checks failed: " + string.Join(";", errors));
            }

            // Create a new chart or get an existing chart
            ChartModel chartModel = createNewChart ? new ChartModel() : ChartData[targetChartKey];

            // The suffix is built only for new charts, so series added to an existing chart get
            // plain default titles without bubble, projection, color or stack tags.
            string seriesTitleCore = "";
            if (createNewChart)
            {
                // BubbleSizeChecks has already required a non-negative, in-range index for such
                // types, so this lookup is within DependentParameterNames.
                if (SeriesModel.SeriesTypeInfos[seriesType].RequiresBubbleSizeDataSource)
                {
                    var bubbleName = RawData.DependentParameterNames[bubbleDataSourceIndex];
                    seriesTitleCore += String.Format(" [Bubble: {0}]", bubbleName);
                }
                // The projection is labelled with the first parameter name of that independent
                // collection.
                if (useProjection)
                {
                    var independentName = RawData.IndependentParameterNames[projectionDataSourceIndex][0];
                    seriesTitleCore += String.Format(" [Projection: {0}]", independentName);
                }
                if (useColormap)
                {
                    var dependentName = RawData.DependentParameterNames[colormapDataSourceIndex];
                    seriesTitleCore += String.Format(" [Color: {0}]", dependentName);
                }
                // The tag is added only when the type allows stacking; SeriesStackingChecks has
                // already failed the call for types that do not.
                if (stackSeries && SeriesModel.SeriesTypeInfos[seriesType].AllowsStacking)
                {
                    seriesTitleCore += " [Stacked]";
                }
            }
            // The following are needed to be found persistent when dealing with
            // scatterOnXY and scatterOnXYZ in a large nested for loop
            AxisModel zAxis = null;
            // Filled only for non-XY chart types, after the x loop; XY series never read zAxis.
            string zAxisTitle = null;

            // Needed to assign incremental series keys
            var seriesKey = chartModel.Series.Count;

            // Keys are x and y helper positions, so each requested new axis is added to the chart
            // once even though the y loop runs once per (x, z) pair.
            var xAxisKeysDone = new HashSet<int>();
            var yAxisKeysDone = new HashSet<int>();

            // Records which dependent indices already have a series in this call, which drives the
            // line-width increase below.
            var dependentIndicesDone = new HashSet<int>();

            // Counts repeats of the y index, which is used for thickening lines
            int numberOfLineThicknessIncreases = 1;

            // Create the "master list" of (axisIndex, xInd, zInd) indices
            //    NOTE: yInd is applied deeper in the loop
            var newSeriesDataSourceIndices = new List<(int xAxisIndex, int xInd, int zInd)>();
            // Each helper is either a new axis (created now) or an existing axis key; new axes
            // only exist in new charts or when the helper was built without a key.
            for (int i = 0; i < xAxisCreationHelpers.Count; i++)
            {
                AxisModel xAxis;
                // For a new chart, every helper gets a fresh axis even if it carries an existing
                // key.
                if (createNewChart || !xAxisCreationHelpers[i].IsExistingAxis)
                {
                    if (!xAxisKeysDone.Contains(i))
                    {
                        // Create the xAxis (only do this the first time it is needed)
                        xAxis = new AxisModel()
                        {
                            Title = xAxisCreationHelpers[i].AxisName
                        };
                        chartModel.AddAxis(xAxis, AxisModel.AxisTypes.X);

                        // The helper keeps the chart-assigned key so that series built later read
                        // XAxisKey from the helper itself.
                        xAxisCreationHelpers[i].SetAxisKey(xAxis.AxisKey);
                        xAxisKeysDone.Add(i);
                    }
                }
                else
                {
                    // Looks the axis up for an existing key; an unknown key throws
                    // KeyNotFoundException.
                    xAxis = chartModel.Axes[xAxisCreationHelpers[i].AxisKey];
                }

                // Create all the series for set of x indicies on this axis
                //    - For z data sources, we make the axis name the aggregate of all the corresponding parameter names
                foreach (var xInd in xAxisCreationHelpers[i].DataSourceIndicies)
                {
                    // xInd/zInd are each a single parameter to use and modify, where zInd is also indirectly dependent on the x's
                    switch (SeriesModel.SeriesTypeInfos[seriesType].ChartType)
                    {
                        // XY types carry no z source, so -1 marks the unused z slot.
                        case ChartModel.ChartTypes.XY:
                            newSeriesDataSourceIndices.Add((
                            xAxisIndex: i,
                            xInd: xInd,
                            zInd: -1));
                            break;

                        // Every non-XY type pairs each x index with every z index; x indices {0,1}
                        // with z indices {2,3} give four tuples: (0,2), (0,3), (1,2), (1,3).
                        default:
                            foreach (var zInd in zDataSourceIndices)
                            {
                                newSeriesDataSourceIndices.Add((
                                xAxisIndex: i,
                                xInd: xInd,
                                zInd: zInd));
                            }
                            break;
                    }
                }
            }

            // After dealing with the x axis, if XYZ create the appropriate z axis and set some variables (see above declarations)
            if (SeriesModel.SeriesTypeInfos[seriesType].ChartType != ChartModel.ChartTypes.XY)
            {
                // A new chart gets one Z axis titled with the joined collection names of all z
                // indices, for example "A/B" for two z collections.
                if (createNewChart)
                {
                    // need to get the z data and build the axis before the series are created
                    var zDataSourceNames = zDataSourceIndices.Select(item => RawData.IndependentCollectionNames[item]).ToList();
                    zAxisTitle = String.Join("/", zDataSourceNames);

                    zAxis = new AxisModel()
                    {
                        Title = zAxisTitle
                    };

                    // The Z axis must exist before the series loop, because each non-XY series
                    // reads zAxis.AxisKey.
                    chartModel.AddAxis(zAxis, AxisModel.AxisTypes.Z);
                }
                else
                {
                    // Grab the existing Z-axis
                    zAxis = chartModel.Axes.First(x => x.Value.AxisType == AxisModel.AxisTypes.Z).Value;
                }
            }

            // Full Cartesian product of the (xInd, zInd) pairs and the yDataSourceIndices
            foreach (var xzIndex in newSeriesDataSourceIndices)
            {
                // Create all the series for set of y indicies on this axis

                for (int i = 0; i < yAxisCreationHelpers.Count; i++)
                {
                    // The y axes are resolved inside the (x, z) loop but created only on the first
                    // pass; later passes reuse the key stored in the helper.
                    AxisModel yAxis;
                    if (createNewChart || !yAxisCreationHelpers[i].IsExistingAxis)
                    {
                        if (!yAxisKeysDone.Contains(i))
                        {
                            // Create the yAxis (only do this the first time it is needed)
                            yAxis = new AxisModel()
                            {
                                Title = yAxisCreationHelpers[i].AxisName
                            };
                            chartModel.AddAxis(yAxis, AxisModel.AxisTypes.Y);

                            // Later passes skip creation and leave yAxis unassigned, which is
                            // harmless because series read YAxisKey from the helper.
                            yAxisCreationHelpers[i].SetAxisKey(yAxis.AxisKey);
                            yAxisKeysDone.Add(i);
                        }
                    }
                    else
                    {
                        // Looks the existing axis up for an existing key; an unknown key throws
                        // KeyNotFoundException.
                        yAxis = chartModel.Axes[yAxisCreationHelpers[i].AxisKey];
                    }

                    // The series count is the number of (x, z) tuples times the total number of y
                    // indices; for example, 4 tuples and 2 y indices give 8 series.
                    foreach (var yInd in yAxisCreationHelpers[i].DataSourceIndicies)
                    {
                        // Each of these 'sets' is a single bounded parameter and itself dependent on the x and possibly z indices
                        var xAxisIndex = xzIndex.xAxisIndex;
                        var xDataInd = xzIndex.xInd;
                        var yDataInd = yInd;
                        var zDataInd = xzIndex.zInd; // -1 if scatterOnXY

                        // This creates a series for every (x,y,z) combination
                        var tempSeries = new SeriesModel()
                        {
                            SeriesType = seriesType,

                            XAxisKey = xAxisCreationHelpers[xAxisIndex].AxisKey,
                            XDataSourceIndex = xDataInd,

                            YAxisKey = yAxisCreationHelpers[i].AxisKey,
                            YDataSourceIndex = yDataInd,
                        };
                        // Only non-XY series get a z axis key and a z source index.
                        if (SeriesModel.SeriesTypeInfos[seriesType].ChartType != ChartModel.ChartTypes.XY)
                        {
                            tempSeries.ZAxisKey = zAxis.AxisKey;
                            tempSeries.ZDataSourceIndex = zDataInd;
                        }

                        // The default title is set first, and the option suffix is appended
                        // further down.
                        tempSeries.Title = GetDefaultSeriesTitle(this, tempSeries);
                        // Colormap coloring is used when the caller asks for it or when the series
                        // type demands it.
                        if (useColormap || SeriesModel.SeriesTypeInfos[seriesType].RequiresColormap)
                        {
                            tempSeries.ColorSource = SeriesModel.ColorSources.Colormap;
                            // Types that require a colormap color by their own y data; for other
                            // types, the colormap source is the caller's colormap index.
                            if (!SeriesModel.SeriesTypeInfos[seriesType].RequiresColormap)
                            {
                                tempSeries.ColormapDataSourceIndex = colormapDataSourceIndex;
                            }
                            // use inherent data for allowed seriesTypes
                            else tempSeries.ColormapDataSourceIndex = yDataInd;

                            // The color range is the overall extent of that dependent from
                            // ProcessData, so ProcessData must have run before this point.
                            tempSeries.ColormapMaxValue = ProcessedData.DependentMaximums[tempSeries.ColormapDataSourceIndex];
                            tempSeries.ColormapMinValue = ProcessedData.DependentMinimums[tempSeries.ColormapDataSourceIndex];
                        }
                        if (useProjection)
                        {
                            tempSeries.UseProjection = true;
                            tempSeries.ProjectionDataSourceIndex = projectionDataSourceIndex;
                        }

                        // Do stacking checks and assignment
                        if (stackSeries && SeriesModel.SeriesTypeInfos[seriesType].AllowsStacking)
                        {
                            // All stacked series from one call share group 1.
                            tempSeries.StackingGroup = 1;
                        }

                        // Copied to every series unchanged, including the default -1 when no
                        // bubble source is used.
                        tempSeries.BubbleDataSourceIndex = bubbleDataSourceIndex;
                        tempSeries.Title += seriesTitleCore;

                        // Increase line width if we've already added this dependent -
                        // as we can only use the line colors so many times.
                        if (dependentIndicesDone.Contains(yDataInd))
                        {
                            // The counter is never reset within a call, so widths only grow: with
                            // x {0,1} and y {5,6}, the series widths run 1, 1, 2, 3.
                            numberOfLineThicknessIncreases++;
                        }
                        dependentIndicesDone.Add(yDataInd);
                        // The color comes from the dependent, so repeats of one dependent share a
                        // color and are told apart only by line width.
                        tempSeries.ColorCustom = DependentColors[yDataInd];
                        tempSeries.LineWidth = numberOfLineThicknessIncreases;
                        chartModel.AddSeries(tempSeries);

                        // Track series keys (though they may not match what is actually used in the dataModel.ChartData lists;
                        //  actual search is fine/needed [not fast])
                        seriesKey++;
                    }
                }
            }

            // Check if we need to create a new chart
            // -> Needed since XYZ charts have a potentially optional xAxis, thus needing an additonal section
            if (createNewChart)
            {
                // Set the chart title
                chartModel.Title = GetDefaultChartTitle(this, chartModel);

                // Only a new chart is titled and ranged here; adding series to an existing chart
                // leaves its title and axis ranges as they were.
                SetChartAllAxesVisibleRangesToDataExtents(chartModel, setMin: true, setMax: true);
            }

            // A new chart is returned but not stored in ChartData; AddChart is what assigns its
            // key and registers it.
            return chartModel;
        }

        /// <summary>
        /// Provides convenient way to create good default series titles
        /// </summary>
        /// <param name="dataModel"></param>
        /// <param name="series"></param>
        /// <returns></returns>
        public static string GetDefaultSeriesTitle(ParametricStudyModel dataModel, SeriesModel series)
        {
            // Names come from the first parameter of each independent collection and from the
            // dependent parameter names.
            var xName = dataModel.RawData.IndependentParameterNames[series.XDataSourceIndex][0];
            var yName = dataModel.RawData.DependentParameterNames[series.YDataSourceIndex];
            if (SeriesModel.SeriesTypeInfos[series.SeriesType].ChartType != ChartModel.ChartTypes.XY)
            {
                var zName = dataModel.RawData.IndependentParameterNames[series.ZDataSourceIndex][0];
                // Non-XY series produce titles such as "Lift vs. Angle & Speed"; XY series drop
                // the "& z" part.
                return yName + " vs. " + xName + " & " + zName;
            }
            return yName + " vs. " + xName;
        }

        public static string GetDefaultChartTitle(ParametricStudyModel dataModel, ChartModel chart)
        {
            // X and Z labels use independent collection names and Y labels use dependent parameter
            // names, joined with "/" when one axis carries several sources.
            var xAxesList = new List<string>();
            var yAxesList = new List<string>();
            var zAxesList = new List<string>();

            foreach (var axis in chart.Axes.Values)
            {
                switch (axis.AxisType)
                {
                    case AxisModel.AxisTypes.X:
                        // The labels list the sources the chart's series actually place on this
                        // axis, as reported by the chart.
                        var independentNamesX = chart.GetXDataSourceIndiciesOnXAxis(axis.AxisKey)
                                               .Select(item => dataModel.RawData.IndependentCollectionNames[item])
                                               .ToList();
                        xAxesList.Add(String.Join("/", independentNamesX));
                        break;

                    case AxisModel.AxisTypes.Y:
                        var dependentNames = chart.GetYDataSourceIndiciesOnYAxis(axis.AxisKey)
                                               .Select(item => dataModel.RawData.DependentParameterNames[item])
                                               .ToList();
                        yAxesList.Add(String.Join("/", dependentNames));
                        break;

                    case AxisModel.AxisTypes.Z:
                        // Z-axis is independent
                        var independentNamesZ = chart.GetZDataSourceIndiciesOnZAxis(axis.AxisKey)
                                               .Select(item => dataModel.RawData.IndependentCollectionNames[item])
                                               .ToList();
                        zAxesList.Add(String.Join("/", independentNamesZ));
                        break;

                    default:
                        throw new InvalidOperationException();
                }
            }

            // Several y axes are bracketed and comma separated: y axes "A/B" and "C" give "[A/B,
            // C]".
            string yString = "";
            if (yAxesList.Count > 1)
            {
                yString = String.Format("[{0}]", String.Join(", ", yAxesList));
            }
            else
            {
                // The chart must have at least one Y axis and one X axis, or the [0] index here
                // and below throws.
                yString = yAxesList[0];
            }

            string xVsString = " vs. ";
            if (xAxesList.Count > 1)
            {
                xVsString += String.Format("[{0}]", String.Join(", ", xAxesList));
            }
            else
            {
                xVsString += xAxesList[0];
            }

            // Only the first Z axis is named; further Z axes are left out of the title.
            string zAndString = "";
            if (zAxesList.Count > 0)
            {
                zAndString = " & " + zAxesList[0];
            }

            // Example result: "[A/B, C] vs. T & P".
            return yString + xVsString + zAndString;
        }

        /// <summary>
        /// Checks if a model has uniform data.
        /// </summary>
        /// <param name="dataModel">The model to check for uniformity</param>
        /// <param name="seriesType">The series for which this is being checked</param>
        /// <param name="xAxisCreationHelpers">Contains independent data indices used</param>
        /// <param name="zDataSourceIndices">If relevant, z indices used</param>
        /// <param name="errorMessages">List that is appended to if a check fails</param>
        internal static void UniformDataCheck(ParametricStudyModel dataModel,
            SeriesModel.SeriesTypes seriesType, List<AxisCreationHelper> xAxisCreationHelpers, List<int> zDataSourceIndices,
            List<String> errorMessages)
        {
            // No checks needed if data doesn't matter
            if (SeriesModel.SeriesTypeInfos[seriesType].AllowsNonUniformData)
            {
                // Types that accept non-uniform spacing skip every uniformity test.
                return;
            }

            foreach (var axis in xAxisCreationHelpers)
            {
                // The test runs only when ProcessData has filled IndependentIsUniform; when the
                // list is empty, nothing is flagged.
                foreach (var index in axis.DataSourceIndicies)
                {
                    // Test if the data at index is not uniform
                    if (dataModel.ProcessedData.IndependentIsUniform.Count > 0 && !dataModel.ProcessedData.IndependentIsUniform[index])
                    {
                        errorMessages.Add(String.Format("{0}: xAxis '{1}' data source index '{2}' data is not uniform, which is required for this series type",
                                                       nameof(UniformDataCheck), axis.AxisName, index));
                    }
                }
            }
            // Z sources are tested only for types that require them, and zDataSourceIndices must
            // then be non-null.
            if (SeriesModel.SeriesTypeInfos[seriesType].RequiresZDataSource)
            {
                foreach (var index in zDataSourceIndices)
                {
                    // Test if the data at index is not uniform
                    if (dataModel.ProcessedData.IndependentIsUniform.Count > 0 && !dataModel.ProcessedData.IndependentIsUniform[index])
                    {
                        errorMessages.Add(String.Format("{0}: z data source index '{1}' data is not uniform, which is required for this series type",
                                                       nameof(UniformDataCheck), index));

                    }
                }
            }
        }

        internal static void XIndependentsChecks(SeriesModel.SeriesTypes seriesType, bool newChart, 
            List<AxisCreationHelper> xAxisCreationHelpers, int maxIndependentIndex,
            List<String> errorMessages)
        {
            // Counts all x indices across the helpers, which is needed for the existing-chart case
            // below.
            var totalIndependents = 0;
            foreach (var axis in xAxisCreationHelpers)
            {
                foreach (var index in axis.DataSourceIndicies)
                {
                    if (index > maxIndependentIndex)
                    {
                        errorMessages.Add(String.Format("{0}: xAxis '{1}' data source index '{2}' is larger than the maximum independent index '{3}'",
                                                        nameof(XIndependentsChecks), axis.AxisName, index, maxIndependentIndex));
                    }
                }

                // When creating a new chart, every x helper must list at least one index; an
                // existing chart may take empty helpers as long as some helper has indices.
                if (axis.DataSourceIndicies.Count == 0 & newChart)
                {
                    errorMessages.Add(String.Format("{0}: xAxis '{1}' had no x indicies specified",
                                                    nameof(XIndependentsChecks), axis.AxisName));
                }

                totalIndependents += axis.DataSourceIndicies.Count;
            }
            // When adding to an existing chart, the call must still supply at least one x index
            // across all helpers.
            if (totalIndependents == 0 && !newChart)
            {
                errorMessages.Add(String.Format("{0}: zero x indicies specified",
                                                        nameof(XIndependentsChecks)));
            }

            // Reads helper 0, so at least one x helper must be passed; single-axis types fail with
            // two helpers, and single-source types fail with two indices on the first helper.
            if ((!SeriesModel.SeriesTypeInfos[seriesType].AllowsMultipleAxes && xAxisCreationHelpers.Count > 1) ||
                (!SeriesModel.SeriesTypeInfos[seriesType].AllowsMultipleXDataSources && xAxisCreationHelpers[0].DataSourceIndicies.Count > 1))
            {
                errorMessages.Add(String.Format("{0}: exactly 1 x Axis with exactly 1 data index is required for series type '{1}'",
                                                nameof(XIndependentsChecks), seriesType));
            }
        }

        internal static void ZIndependentChecks(SeriesModel.SeriesTypes seriesType, List<AxisCreationHelper> xAxisCreationHelpers,
            List<int> zDataSourceIndices, int maxIndependentIndex,
            List<String> errorMessages)
        {
            // The error is recorded but does not end the method; a null list then returns early,
            // and an empty list skips the bound loop.
            if (SeriesModel.SeriesTypeInfos[seriesType].RequiresZDataSource && (zDataSourceIndices == null || zDataSourceIndices.Count < 1))
            {
                errorMessages.Add(String.Format("{0}: a z index is required for series type '{1}' but none were provided",
                                                nameof(ZIndependentChecks), seriesType));
            }
            // A null list is allowed for XY types, which never read z indices.
            if (zDataSourceIndices == null)
            {
                return;
            }

            // Each z index is bounds-checked against the independent count, like the x indices.
            foreach (var index in zDataSourceIndices)
            {
                if (index > maxIndependentIndex)
                {
                    errorMessages.Add(String.Format("{0}: z data source index '{1}' is larger than the maximum independent index '{2}'",
                                                    nameof(XIndependentsChecks), index, maxIndependentIndex));
                }
            }
        }

        internal static void ProjectionChecks(SeriesModel.SeriesTypes seriesType, List<AxisCreationHelper> xAxisCreationHelpers,
            List<int> zDataSourceIndices, int projectionIndex, bool useProjection, int maxIndependentIndex,
            List<String> errorMessages)
        {
            // Projection settings are ignored entirely unless projection is requested.
            if (!useProjection)
            {
                return;
            }
            if (projectionIndex > maxIndependentIndex)
            {
                errorMessages.Add(String.Format("{0}: the specified projection index '{1}' is larger than the maximum independent index '{2}'",
                                                nameof(ProjectionChecks), projectionIndex, maxIndependentIndex));
            }

            // A projected independent must not also be plotted: it may not appear among the x
            // indices, or among the z indices for non-XY types.
            if (SeriesModel.SeriesTypeInfos[seriesType].AllowsProjectionDataSource)
            {
                foreach (var axis in xAxisCreationHelpers)
                {
                    foreach (var index in axis.DataSourceIndicies)
                    {
                        if (index == projectionIndex)
                        {
                            errorMessages.Add(String.Format("{0}: Projection use was directed but the given projection index '{1}' is present in the x index list for axis '{2}' ",
                                                 nameof(ProjectionChecks), index, axis.AxisName));
                        }
                    }
                }

                // For non-XY types the z list is iterated, so it must be non-null when projection
                // is used.
                if (SeriesModel.SeriesTypeInfos[seriesType].ChartType != ChartModel.ChartTypes.XY)
                {
                    foreach (var index in zDataSourceIndices)
                    {
                        if (index == projectionIndex)
                        {
                            errorMessages.Add(String.Format("{0}: Projection use was directed but the given projection index '{1}' is present in the z index list",
                                                            nameof(ProjectionChecks), index));
                        }
                    }
                }
            }
            else
            {
                // Types without projection support always fail when projection is requested,
                // whatever the index.
                errorMessages.Add(String.Format("{0}: Projection use is invalid for series type '{1}'",
                                                nameof(ProjectionChecks), seriesType));
            }
        }

        internal static void YDependentsChecks(SeriesModel.SeriesTypes seriesType, bool newChart, 
            List<AxisCreationHelper> yAxisCreationHelpers, int maxDependentIndex,
            List<String> errorMessages)
        {
            // Mirrors XIndependentsChecks for the y side, bounded by the dependent count instead
            // of the independent count.
            var totalDependents = 0;
            foreach (var axis in yAxisCreationHelpers)
            {
                foreach (var index in axis.DataSourceIndicies)
                {
                    if (index > maxDependentIndex)
                    {
                        errorMessages.Add(String.Format("{0}: yAxis '{1}' data source index '{2}' is larger than the maximum dependent index '{3}'",
                                                        nameof(YDependentsChecks), axis.AxisName, index, maxDependentIndex));
                    }
                }

                // When creating a new chart, every y helper must list at least one index.
                if (axis.DataSourceIndicies.Count == 0 && newChart)
                {
                    errorMessages.Add(String.Format("{0}: yAxis '{1}' had no y indicies specified",
                                                    nameof(YDependentsChecks), axis.AxisName));
                }

                totalDependents += axis.DataSourceIndicies.Count;
            }
            // When adding to an existing chart, the call must supply at least one y index in
            // total.
            if (totalDependents == 0 && !newChart)
            {
                errorMessages.Add(String.Format("{0}: zero y indicies specified",
                                                        nameof(YDependentsChecks)));
            }

            // Reads helper 0, so at least one y helper must be passed; this applies the same
            // single-axis and single-source limits as the x check.
            if ((!SeriesModel.SeriesTypeInfos[seriesType].AllowsMultipleAxes && yAxisCreationHelpers.Count > 1) ||
                (!SeriesModel.SeriesTypeInfos[seriesType].AllowsMultipleYDataSources && yAxisCreationHelpers[0].DataSourceIndicies.Count > 1))
            {
                errorMessages.Add(String.Format("{0}: exactly 1 y Axis with exactly 1 data index is required for series type '{1}'",
                                                nameof(YDependentsChecks), seriesType));
            }
        }

        internal static void BubbleSizeChecks(SeriesModel.SeriesTypes seriesType, int bubbleSizeIndex, int maxDependentIndex,
            List<String> errorMessages)
        {
            // A bubble index is valid only for bubble types, and a bubble type must get one; the
            // default -1 means no bubble.
            if (!SeriesModel.SeriesTypeInfos[seriesType].RequiresBubbleSizeDataSource && bubbleSizeIndex >= 0)
            {
                errorMessages.Add(String.Format("{0}: usage of a bubble data source index '{1}' was indicated, but is invalid for series type '{2}'",
                                                nameof(ZIndependentChecks), bubbleSizeIndex, seriesType));
            }
            if (SeriesModel.SeriesTypeInfos[seriesType].RequiresBubbleSizeDataSource && bubbleSizeIndex < 0)
            {
                errorMessages.Add(String.Format("{0}: a bubble data source index is required for series type '{2}' but a negative value '{1}' was indicated",
                                                nameof(ZIndependentChecks), bubbleSizeIndex, seriesType));
            }
            // Only the upper bound is tested here; negative values are handled by the two checks
            // above.
            if (bubbleSizeIndex > maxDependentIndex)
            {
                errorMessages.Add(String.Format("{0}: the specified bubble data source index '{1}' is larger than the maximum dependent index '{2}'",
                                                nameof(BubbleSizeChecks), bubbleSizeIndex, maxDependentIndex));
            }
        }

        internal static void ColormapChecks(SeriesModel.SeriesTypes seriesType,
            int colormapIndex, bool useColormap, int maxDependentIndex,
            List<string> errorMessages)
        {
            // Colormap settings are ignored unless useColormap is set, so types that require a
            // colormap pass without any index.
            if (!useColormap)
            {
                return;
            }

            // Out-of-range indices are caught here, before the series loop reads DependentMaximums
            // and DependentMinimums with this index.
            if (colormapIndex > maxDependentIndex)
            {
                errorMessages.Add(String.Format("{0}: the specified colormap data source index '{1}' is larger than the maximum dependent index '{2}'",
                                                nameof(ColormapChecks), colormapIndex, maxDependentIndex));
            }
            // A custom source must be allowed by the type even when the index is in range.
            if (!SeriesModel.SeriesTypeInfos[seriesType].AllowsCustomColormapDataSource)
            {
                errorMessages.Add(String.Format("{0}: colormap use is invalid for series type '{1}'",
                                                nameof(ColormapChecks), seriesType));
            }
        }

        internal static void SeriesStackingChecks(SeriesModel.SeriesTypes seriesType,
            bool stackSeries, List<string> errorMessages)
        {
            // Stacking requested on a type that disallows it is an error, not a silent no-op.
            if (stackSeries && !SeriesModel.SeriesTypeInfos[seriesType].AllowsStacking)
            {
                errorMessages.Add(String.Format("{0}: series stacking is invalid for series type '{1}'",
                                                nameof(SeriesStackingChecks), seriesType));
            }
        }

        /// <summary>
        /// Process raw data model to create processed data inside this model
        /// </summary>
        public void ProcessData()
        {
            // Starts every independent at its first sweep value.
            CurrentIndIndices = Enumerable.Repeat<int>(0, RawData.IndependentData.Count).ToList();
            for (int i = 0; i < RawData.IndependentData.Count; i++)
            {
                // Independent colors start five entries into the palette, so independent 0 gets
                // palette entry 5 while dependent 0 gets entry 0.
                IndependentColors.Add(GetDutchFieldColor(i + 5)); //generate different set of colors for the independent plot vs the dependent
                ShowSlicersIndependent.Add(false);
            }
            // These lists are appended to, not replaced, so indices line up with parameters only
            // when ProcessData runs on empty lists.
            for (int i = 0; i < RawData.DependentParameterNames.Count; i++)
            {
                DependentColors.Add(GetDutchFieldColor(i));
                ShowSlicersDependent.Add(false);
            }
            // Strides must exist before GetDependentAtGivenIndependent and
            // GetRunIndependentIndices are used.
            CalculateIndexOffsets();

            // Indexed as [dependent][independent][sweep value index], each entry holding the
            // minimum or maximum over all runs at that independent value.
            ProcessedData.DependentMinimumsPerIndependentPoint = new List<List<List<float>>>();
            ProcessedData.DependentMaximumsPerIndependentPoint = new List<List<List<float>>>();

            // Go through each y value
            for (int dataIndex = 0; dataIndex < RawData.DependentData[0].Count; dataIndex++)
            {
                // Track the overall minimum for each dependent
                float dependentMinimumOverall = Single.MaxValue;
                // Sentinels start at the opposite float extremes, so the first real value always
                // replaces them.
                float dependentMaximumOverall = Single.MinValue;

                var dependentMinimumsThisDependent = new List<List<float>>();
                var dependentMaximumsThisDependent = new List<List<float>>();

                // Go through each independent
                for (int indSeriesIndex = 0; indSeriesIndex < RawData.IndependentData.Count; indSeriesIndex++)
                {
                    // Only calculate the following once
                    if (dataIndex == 0)
                    {
                        // Per-independent extents use the first parameter of each collection and
                        // are added only on the first dependent pass, giving one entry per
                        // independent.
                        ProcessedData.IndependentMinimums.Add(RawData.IndependentData[indSeriesIndex][0].Min());
                        ProcessedData.IndependentMaximums.Add(RawData.IndependentData[indSeriesIndex][0].Max());
                    }

                    var dependentMinimumsThisDependentIndependent = new List<float>();
                    var dependentMaximumsThisDependentIndependent = new List<float>();
                    // Each collection's first parameter defines its sweep; other parameters in the
                    // collection share the same run positions.
                    var isUniform = true;
                    // Uses the first gap as the reference spacing; a sweep with a single value
                    // has no gap and is treated as uniform.
                    var indSpacingForCheck = RawData.IndependentData[indSeriesIndex][0].Count > 1 ? RawData.IndependentData[indSeriesIndex][0][1] - RawData.IndependentData[indSeriesIndex][0][0] : 0f;
                    // Runs once per sweep value; uniformity is tested only on the first dependent
                    // pass, because the independent values do not change between dependents.
                    for (int indValIndex = 0; indValIndex < RawData.IndependentData[indSeriesIndex][0].Count; indValIndex++)
                    {
                        if (dataIndex == 0)   // Only calculate the following once
                        {
                            if (indValIndex > 0 && isUniform)
                            {
                                // Only need to set false once as data won't change between dependent indices
                                float thisIndSpacing = RawData.IndependentData[indSeriesIndex][0][indValIndex] - RawData.IndependentData[indSeriesIndex][0][indValIndex - 1];
                                // A gap counts as equal to the first gap within 0.01% of it; for
                                // 0, 1, 2, 3.0002 the last gap differs by 0.0002 > 0.0001, so the
                                // sweep is not uniform.
                                if (Math.Abs(indSpacingForCheck - thisIndSpacing) > Math.Abs(indSpacingForCheck) * 0.0001)
                                {
                                    isUniform = false;
                                }
                            }
                        }

                        var dataMinimum = Single.MaxValue;
                        var dataMaximum = Single.MinValue;
                        // Scans every run whose value index for this independent equals
                        // indValIndex.
                        foreach (var item in GetDependentAtGivenIndependent(indValIndex, indSeriesIndex, dataIndex))
                        {
                            if (item < dataMinimum)
                                dataMinimum = item;
                            if (item > dataMaximum)
                                dataMaximum = item;
                        }
                        // Records the extent at this single sweep value, then folds it into the
                        // dependent's overall extent.
                        dependentMinimumsThisDependentIndependent.Add(dataMinimum);
                        dependentMaximumsThisDependentIndependent.Add(dataMaximum);
                        if (dataMinimum < dependentMinimumOverall)
                            dependentMinimumOverall = dataMinimum;
                        if (dataMaximum > dependentMaximumOverall)
                            dependentMaximumOverall = dataMaximum;
                    }
                    dependentMinimumsThisDependent.Add(dependentMinimumsThisDependentIndependent);
                    dependentMaximumsThisDependent.Add(dependentMaximumsThisDependentIndependent);

                    // The first dependent pass appends one flag per independent in order, so
                    // IndependentIsUniform[i] holds the test result for independent i.
                    ProcessedData.IndependentIsUniform.Add(isUniform);
                }

                // Populate the per point min/max
                ProcessedData.DependentMinimumsPerIndependentPoint.Add(dependentMinimumsThisDependent);
                ProcessedData.DependentMaximumsPerIndependentPoint.Add(dependentMaximumsThisDependent);

                // Populate the max/min overall
                ProcessedData.DependentMinimums.Add(dependentMinimumOverall);
                // One overall minimum and maximum per dependent, read by the colormap and
                // axis-range code.
                ProcessedData.DependentMaximums.Add(dependentMaximumOverall);
                
            }
        }

        /// <summary>
        /// Gets the full derivative index for given an independent index (something like a slice, though
        /// GetDependentPoint is the better route)
        /// </summary>
        /// <param name="indValIndex">The index of the independent value (i.e. inner-most loop index)</param>
        /// <param name="independentSeriesIndex"> Overall independent index</param>
        /// <param name="dependentSeriesIndex">Overall dependent index</param>
        /// <returns></returns>
        public IEnumerable<float> GetDependentAtGivenIndependent(int indValIndex, int independentSeriesIndex, int dependentSeriesIndex)
        {
            // countBlock will be the number of continuous items to go through.
            int countBlock = 1;
            // countBlock is the product of the sweep counts after this independent, and skipVal is
            // that product including this independent; with counts [2,3,4] and independent 1,
            // countBlock = 4 and skipVal = 12.
            int skipVal = 1;
            for (int i = independentSeriesIndex; i < RawData.IndependentData.Count; i++)
            {
                skipVal *= RawData.IndependentData[i][0].Count;
                if (i > independentSeriesIndex)
                {
                    countBlock *= RawData.IndependentData[i][0].Count;
                }
            }
            // Starts at the first run whose index for this independent equals indValIndex; the
            // start is a multiple of countBlock, which keeps the modulus test below aligned.
            for (int i = indValIndex * countBlock; i < RawData.DependentData.Count; i++)
            {
                yield return RawData.DependentData[i][dependentSeriesIndex];

                // At the end of each block it jumps over the runs that have other values of this
                // independent; with counts [2,3,4], independent 1 at value 2 yields runs 8–11 and
                // then 20–23.
                if ((i % countBlock) + 1 == countBlock)
                {
                    i += skipVal - countBlock;
                }
            }
        }

        private void CalculateIndexOffsets()
        {
            // The list is created empty (the argument only sets its capacity), and strides are
            // built from the last independent backwards.
            int runningOffset = 1;
            List<int> runningIndices = new List<int>(runningOffset);
            // Index 0 is skipped because the first independent's count never contributes to any
            // stride.
            for (int i = RawData.IndependentData.Count - 1; i > 0; i--)
            {
                runningOffset *= RawData.IndependentData[i][0].Count;
                runningIndices.Add(runningOffset);
            }
            // Reversing puts the strides in independent order, and the trailing 1 is the last
            // independent's stride; counts [2,3,4] give [4,12], then [12,4], then [12,4,1], and a
            // single independent gives [1].
            runningIndices.Reverse();
            runningIndices.Add(1);

            IndexOffsets = runningIndices;
        }

        /// <summary>
        /// Gets the full derivative index for given a tuple of independent indices
        /// </summary>
        /// <param name="currentIndependentIndices">The tuple of independent value indices to sweep thru first, second, etc.. independent</param>
        /// <returns>a set of the dependent results</returns>
        public List<float> GetDependentPoint(List<int> currentIndependentIndices)
        {
            // The indices must have one entry per independent, each within its sweep count; the
            // result is one run's full list of dependent values.
            var depIndex = GetDependentIndex(currentIndependentIndices, this.IndexOffsets);
            return RawData.DependentData[depIndex];
        }

        /// <summary>
        /// Calculates the index of the dependent value given each individual independent index and offset
        /// </summary>
        /// <param name="currentIndependentIndices">individual independent indices</param>
        /// <param name="offsets">number each next independent index is offset in the CSV file</param>
        /// <returns></returns>
        private static int GetDependentIndex(List<int> currentIndependentIndices, List<int> offsets)
        {
            // Run number = sum of stride × index; indices [1,2,3] with strides [12,4,1] give 12 +
            // 8 + 3 = 23.
            return offsets.Select((t, i) => (t * currentIndependentIndices[i]))
                          .Sum();
        }

        public (float min, float max) GetOverallIndependentRange(HashSet<int> independentIndices)
        {
            // An empty set returns (float.MaxValue, float.MinValue) unchanged.
            var returnMin = float.MaxValue;
            var returnMax = float.MinValue;

            // Reads extents filled by ProcessData, so every index must be below the independent
            // count.
            float seriesMin = 0, seriesMax = 0;
            foreach (var seriesIndex in independentIndices)
            {
                seriesMin = ProcessedData.IndependentMinimums[seriesIndex];
                seriesMax = ProcessedData.IndependentMaximums[seriesIndex];
                if (seriesMin < returnMin)
                {
                    returnMin = seriesMin;
                }
                if (seriesMax > returnMax)
                {
                    returnMax = seriesMax;
                }
            }
            return (min: returnMin, max: returnMax);
        }

        public (float min, float max) GetOverallDependentRange(HashSet<int> dependentIndices)
        {
            // Works like the independent version but reads the overall dependent extents; an empty
            // set returns the sentinels.
            var returnMin = float.MaxValue;
            var returnMax = float.MinValue;
            foreach (var ind in dependentIndices)
            {
                var min = ProcessedData.DependentMinimums[ind];
                var max = ProcessedData.DependentMaximums[ind];
                if (min < returnMin)
                {
                    returnMin = min;
                }
                if (max > returnMax)
                {
                    returnMax = max;
                }
            }

            return (min: returnMin, max: returnMax);
        }

        /// <summary>
        /// Gets the range on either the independent input or the dependent outputs
        /// </summary>
        /// <param name="dataSourceIndices">Indices to get the data for</param>
        /// <param name="isDependent">true/false for choosing either the dependent or independent data as the source</param>
        /// <returns></returns>
        public (float min, float max) GetDataRange(HashSet<int> dataSourceIndices, bool isDependent)
        {
            // X and Z axes pass false to use independent ranges, and Y axes pass true to use
            // dependent ranges.
            if (!isDependent)
            {
                return GetOverallIndependentRange(dataSourceIndices);
            }
            else
            {
                return GetOverallDependentRange(dataSourceIndices);
            }
        }

        /// <summary>
        /// Gets the cell borders calculated from given an independentIndex.
        /// </summary>
        /// <param name="independentIndex"></param>
        /// <returns></returns>
        public List<float> GetCellBordersForIndependent(int independentIndex)
        {
            // Borders are taken from the first parameter of the collection.
            List<float> cellTemp = RawData.IndependentData[independentIndex][0];
            // Borders are the first value, each midpoint and the last value, so n values give n +
            // 1 borders: [0,1,3] gives [0,0.5,2,3] and [5] gives [5,5].
            List<float> cellBorders = new List<float>() { cellTemp[0] };
            for (int i = 0; i < cellTemp.Count - 1; i++)
            {
                cellBorders.Add(0.5f * (cellTemp[i] + cellTemp[i + 1]));
            }
            // An empty value list makes the [0] index above throw.
            cellBorders.Add(cellTemp[cellTemp.Count - 1]);

            return cellBorders;
        }

        /// <summary>
        /// Gets the formatted ReX setup information (for displaying or saving out).
        /// </summary>
        /// <returns></returns>
        public StringBuilder GetFormattedRunSetupInformation()
        {
            // The text is assembled in sections: study info, independent collections with their
            // parameters, dependents, then the run log.
            var finalString = new StringBuilder();
            finalString.AppendLine("Study Name: " + StudyInfo.StudyName);
            finalString.AppendLine("Model Name: " + StudyInfo.ModelName);
            finalString.AppendLine("Scenario Name: " + StudyInfo.ScenarioName);
            finalString.AppendLine("Run Started Time: " + StudyInfo.StudyRunStartedTime.ToString());
            finalString.AppendLine("Run Duration: " + StudyInfo.StudyRunDuration.ToString());
            finalString.AppendLine("Parametric Data Model Version: " + Version.ToString());
            finalString.AppendLine("Application Source: " + StudyInfo.StudySource);
            finalString.AppendLine();
            finalString.AppendLine("=== Independent Data ===");

            for (int i = 0; i < RawData.IndependentData.Count; i++)
            {
                finalString.AppendLine("\tCollection #" + i.ToString() + " - '" + RawData.IndependentCollectionNames[i] + "'");
                for (int j = 0; j < RawData.IndependentData[i].Count; j++)
                {
                    // Descriptions are optional; when the list is empty, only the numbered entry
                    // is written.
                    string desc = (StudyInfo.IndependentInputParameterDescription.Count == 0) ? "" : (" - '" + StudyInfo.IndependentInputParameterDescription[i][j]);
                    finalString.AppendLine("\t\tIndependent #" + j.ToString() + desc);
                }
            }
            finalString.AppendLine();
            finalString.AppendLine("=== Dependent Data ===");
            for (int i = 0; i < RawData.DependentParameterNames.Count; i++)
            {
                string desc = (StudyInfo.DependentInputParameterDescription.Count == 0) ? "" : (" - '" + StudyInfo.DependentInputParameterDescription[i]);
                finalString.AppendLine("\tDependent #" + i.ToString() + desc);
            }
            finalString.AppendLine();
            finalString.AppendLine("=== Run Log ===");
            for (int i = 0; i < StudyInfo.RunLog.Count; i++)
            {
                finalString.AppendLine("\t" + StudyInfo.RunLog[i]);
            }
            return finalString;
        }

        /// <summary>
        /// Returns a pivot datatable that can be written out to file.
        /// </summary>
        public DataTable GetRawResultsDataTable()
        {
            // The table has one row per run, with columns in this order: run number, every
            // parameter of every independent collection, every dependent, a convergence flag and a
            // warnings column.
            DataTable returnTable = new DataTable("Raw Results");
            DataColumn civCol = new DataColumn()
            {
                DataType = typeof(Int32),
                ColumnName = "Run",
                ReadOnly = true,
                Unique = true
            };
            // Run is the unique primary key, set further down.
            returnTable.Columns.Add(civCol);

            int runningCounter = 1;
            for (int indSeriesIndex = 0; indSeriesIndex < RawData.IndependentData.Count; indSeriesIndex++)
            {
                List<List<float>> indVals = RawData.IndependentData[indSeriesIndex];
                for (int counter = 0; counter < indVals.Count; counter++)
                {
                    var colNameBuilder = new StringBuilder("Ind " + runningCounter.ToString() + ": ");
                    // The collection name is prefixed only when a collection holds several
                    // parameters, to tell them apart.
                    if (indVals.Count > 1) colNameBuilder.Append("[" + RawData.IndependentCollectionNames[indSeriesIndex] + "] ");
                    colNameBuilder.Append(RawData.IndependentParameterNames[indSeriesIndex][counter]);

                    civCol = new DataColumn()
                    {
                        DataType = typeof(Single),
                        ColumnName = colNameBuilder.ToString(),
                        ReadOnly = true,
                        Unique = false
                    };
                    returnTable.Columns.Add(civCol);
                    runningCounter++;
                }
            }

            // Dependent column numbering restarts at 1, independent of the independent numbering.
            runningCounter = 1;
            foreach (string headerName in RawData.DependentParameterNames)
            {
                civCol = new DataColumn()
                {
                    DataType = typeof(Single),
                    ColumnName = "Dep " + runningCounter.ToString() + ": " + headerName.ToString(),
                    ReadOnly = true,
                    Unique = false
                };
                returnTable.Columns.Add(civCol);
                runningCounter++;
            }

            civCol = new DataColumn()
            {
                DataType = typeof(Boolean),
                ColumnName = "Converged",
                ReadOnly = true,
                Unique = false
            };
            returnTable.Columns.Add(civCol);

            civCol = new DataColumn()
            {
                DataType = typeof(String),
                ColumnName = "Warnings",
                ReadOnly = true,
                Unique = false
            };
            returnTable.Columns.Add(civCol);

            DataColumn[] PrimaryKeyColumn = new DataColumn[1];
            PrimaryKeyColumn[0] = returnTable.Columns["Run"];
            returnTable.PrimaryKey = PrimaryKeyColumn;

            // Run numbers are stored 1-based even though the runs list is 0-based.
            for (int runNumber = 0; runNumber < RawData.DependentData.Count; runNumber++)
            {
                int colIndex = 0;
                DataRow row = returnTable.NewRow();
                row[colIndex] = runNumber + 1;
                colIndex++;
                // Decodes the run into sweep indices; all parameters of one collection are read at
                // that collection's same sweep index.
                List<int> indices = GetRunIndependentIndices(runNumber);
                for (int indSeriesIndex = 0; indSeriesIndex < RawData.IndependentData.Count; indSeriesIndex++)
                {
                    List<List<float>> indVals = RawData.IndependentData[indSeriesIndex];
                    for (int indCounter = 0; indCounter < indVals.Count; indCounter++)
                    {
                        row[colIndex] = indVals[indCounter][indices[indSeriesIndex]];
                        colIndex++;
                    }
                }
                // Values are placed by position, so the column order built above must match this
                // fill order.
                for (int depCounter = 0; depCounter < RawData.DependentData[runNumber].Count; depCounter++)
                {
                    row[colIndex] = RawData.DependentData[runNumber][depCounter];
                    colIndex++;
                }
                // Missing convergence data counts as converged for every run.
                row[colIndex] = RawData.ConvergenceFlag.Count == 0 || RawData.ConvergenceFlag[runNumber] ? true : false;
                colIndex++;

                // Warnings are joined with newlines, and runs without warning data get an empty
                // string.
                var warnings = RawData.Warnings.Count == 0 ? new List<string>() : RawData.Warnings[runNumber];
                row[colIndex] = string.Join("\n", warnings);
                returnTable.Rows.Add(row);
            }

            return returnTable;
        }

        public List<int> GetRunIndependentIndices(int run)
        {
            // Inverse of GetDependentIndex: run 23 with strides [12,4,1] gives 23/12 = 1 remainder
            // 11, then 11/4 = 2 remainder 3, then 3/1 = 3, which is [1,2,3].
            var indices = new List<int>() { run / IndexOffsets[0] };
            var runRemainder = run % (IndexOffsets[0]);
            // IndexOffsets must already be filled by ProcessData, or IndexOffsets[0] throws.
            for (int counter = 1; counter < IndexOffsets.Count; counter++)
            {
                indices.Add(runRemainder / IndexOffsets[counter]);
                runRemainder = runRemainder % (IndexOffsets[counter]);
            }
            return indices;
        }

        /// <summary>
        /// Returns a sequential color from the DutchField colormap.
        /// Current Colors in this order:
        /// Watermelon
        /// PelorousBlue
        /// SpringGreen
        /// ChartreuseYellow
        /// PurpleHeart
        /// Orange
        /// Magenta
        /// PatternBlue
        /// PersianGreen
        /// 
        /// </summary>
        /// <param name="index">rough number for hashing</param>
        /// <returns></returns>
        public static Color GetDutchFieldColor(int index)
        {
            // Palette indices wrap every nine, so dependent 9 reuses dependent 0's color; a
            // negative index leaves a negative remainder and reaches the throw below.
            index = index % 9;
            switch (index)
            {
                case 0:
                    //watermelon
                    return Color.FromArgb(230, 0, 73);
                case 1:
                    //PelorousBlue
                    return Color.FromArgb(11, 180, 255);
                case 2:
                    //Spring Green
                    return Color.FromArgb(80, 233, 145);
                case 3:
                    //Chartreuse Yellow
                    return Color.FromArgb(230, 216, 0);
                case 4:
                    //Purple Heart
                    return Color.FromArgb(155, 25, 245);
                case 5:
                    //Orange
                    return Color.FromArgb(255, 163, 0);
                case 6:
                    //Magenta
                    return Color.FromArgb(220, 10, 180);
                case 7:
                    //PatternBlue
                    return Color.FromArgb(179, 212, 255);
                case 8:
                    //Persian Green
                    return Color.FromArgb(0, 191, 160);
                default:
                    throw new ArgumentOutOfRangeException(nameof(index));
            }
        }

        /// <summary>
        /// Creates a parametric data model from the legacy format
        /// </summary>
        /// <param name="input"></param>
        /// <param name="errors"></param>
        /// <returns></returns>
        public static ParametricStudyModel ImportFromString(string input, out List<string> errors)
        {
            // Only RawData and StudyInfo are set; ProcessData is not called, so derived lists stay
            // empty until the caller runs it.
            var returnModel = new ParametricStudyModel()
            {
                RawData = RawDataModel.ImportFromString(input, out errors),
                // default study info
                StudyInfo = new StudyInfoModel()
                {
                    StudyName = "Imported Study",
                    StudySource = "Clipboard Import",
                    StudyRunStartedTime = DateTime.Now,
                }
            };

            return returnModel;
        }
        public void SetChartAxisVisibleRangeToDataExtents(ChartModel chartModel, int axisKey, bool setMin, bool setMax)
        {
            // The key must exist in the chart's Axes, or the lookup throws.
            var axis = chartModel.Axes[axisKey];
            (float min, float max) range;

            // Each axis type maps to the data source indices its series place on it: X and Z use
            // independent extents, and Y uses dependent extents.
            switch (axis.AxisType)
            {
                case AxisModel.AxisTypes.X:
                    range = GetDataRange(chartModel.GetXDataSourceIndiciesOnXAxis(axis.AxisKey), false);
                    break;
                case AxisModel.AxisTypes.Y:
                    range = GetDataRange(chartModel.GetYDataSourceIndiciesOnYAxis(axis.AxisKey), true);
                    break;
                case AxisModel.AxisTypes.Z:
                    range = GetDataRange(chartModel.GetZDataSourceIndiciesOnZAxis(axis.AxisKey), false);
                    break;
                default:
                    throw new InvalidOperationException();
            }

            if (setMin)
            {
                // A NaN or infinite extent falls back to -10 for the minimum and 10 for the
                // maximum.
                axis.RangeMin = Single.IsNaN(range.min) || Single.IsInfinity(range.min) ? -10f : range.min;
                // Log-scale axes clamp both bounds to at least 0.0001; an extent of (-5, 20)
                // becomes (0.0001, 20).
                if (axis.UseLogScale && axis.RangeMin < 0.0001f)
                {
                    axis.RangeMin = 0.0001f;
                }
            }
            if (setMax)
            {
                axis.RangeMax = Single.IsNaN(range.max) || Single.IsInfinity(range.max) ? 10f : range.max;
                if (axis.UseLogScale && axis.RangeMax < 0.0001f)
                {
                    axis.RangeMax = 0.0001f;
                }
            }
        }

        public void SetChartAllAxesVisibleRangesToDataExtents(ChartModel chartModel, bool setMin, bool setMax)
        {
            // Applies the same setMin and setMax choice to every axis of the chart.
            foreach (var key in chartModel.Axes.Keys)
            {
                SetChartAxisVisibleRangeToDataExtents(chartModel, key, setMin, setMax);
            }
        }
        #endregion

        /// <summary>
        /// Carries one axis request into CreateNewChartOrAddToExistingChart, and for a new axis
        /// receives the axis key the chart assigns.
        /// </summary>
        public class AxisCreationHelper
        {
            public string AxisName { get; private set; }
            public List<int> DataSourceIndicies { get; private set; }

            public bool IsExistingAxis { get; private set; }
            public int AxisKey { get; private set; }

            /// <summary>
            /// Requests a new axis; the key stays -1 until SetAxisKey stores the real one.
            /// </summary>
            public AxisCreationHelper(string axisName, List<int> dataSourceIndicies)
            {
                AxisName = axisName;
                DataSourceIndicies = dataSourceIndicies;
                IsExistingAxis = false;
                AxisKey = -1;
            }
            /// <summary>
            /// Targets an axis already on the chart; it is used only when adding to an existing
            /// chart.
            /// </summary>
            public AxisCreationHelper(string axisName, List<int> dataSourceIndicies, int existingAxisKey)
            {
                AxisName = axisName;
                DataSourceIndicies = dataSourceIndicies;
                IsExistingAxis = true;
                AxisKey = existingAxisKey;
            }

            /// <summary>
            /// Called after the axis is added to the chart, so later series creation reads the
            /// assigned key.
            /// </summary>
            public void SetAxisKey(int axisKey)
            {
                AxisKey = axisKey;
            }
        }
    }
}
