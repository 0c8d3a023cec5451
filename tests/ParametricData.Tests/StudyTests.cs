using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using ParametricDataDotNetStandard.Generic;
using ParametricDataDotNetStandard.Model;
using ParametricDataDotNetStandard.Test;
using Xunit;
using Helper = ParametricDataDotNetStandard.Model.ParametricStudyModel.AxisCreationHelper;
using SeriesTypes = ParametricDataDotNetStandard.Model.SeriesModel.SeriesTypes;

namespace ParametricData.Tests
{
    public class StudyTests
    {
        // Inputs A {1, 2} (uniform) and B {10, 20, 40} (not uniform); outputs P = A*B, Q = A-B.
        // The rows are out of order, as a pasted table may be.
        private const string Table = "In\tIn\tOut\tOut\r\nA\tB\tP\tQ\r\n2\t40\t80\t-38\r\n1\t10\t10\t-9\r\n" +
                                     "2\t10\t20\t-8\r\n1\t40\t40\t-39\r\n1\t20\t20\t-19\r\n2\t20\t40\t-18\r\n";

        private static ParametricStudyModel Study()
        {
            var model = ParametricStudyModel.ImportFromString(Table, out var errors);
            Assert.Empty(errors);
            model.ProcessData();
            return model;
        }

        private static List<Helper> Axis(params int[] indices) => new List<Helper> { new Helper("Axis", indices.ToList()) };

        [Fact]
        public void ImportFromStringStoresOutputsRowMajorOverSortedInputs()
        {
            var raw = ParametricStudyModel.ImportFromString(Table, out var errors).RawData;

            Assert.Empty(errors);
            Assert.Equal(new[] { "A", "B" }, raw.IndependentCollectionNames);
            Assert.Equal(new[] { "P", "Q" }, raw.DependentParameterNames);
            Assert.Equal(new float[] { 10, 20, 40 }, raw.IndependentData[1][0]);
            Assert.Equal(new float[] { 10, 20, 40, 20, 40, 80 }, raw.DependentData.Select(row => row[0]));
        }

        [Theory]
        [InlineData("In\tOut\nA\tP", "At least 3 data rows (type header, name, and data), and 2 data columns (input and output) are required.")]
        [InlineData("In\tIn\nA\tB\n1\t2\n", "There must be at least one column marked 'In' and one column marked 'Out'.")]
        [InlineData("In\tOut\tX\nA\tP\tZ\n1\t2\t3\n", "All columns must be marked with 'In' or 'Out' in the first row.")]
        [InlineData("In\tOut\nA\t \n1\t2\n", "A name must be supplied for all columns in the second row.")]
        [InlineData("In\tIn\tOut\nA\tB\tP\n1\t1\t5\n2\t2\t6\n", "All input combinations must be represented with no duplicates.")]
        [InlineData("In\tOut\nA\tP\n1\t5\n1\t6\n2\t7\n", "All input combinations must be represented with no duplicates.")]
        [InlineData("In\tOut\nA\tP\n1\n", "All rows must have as many columns as the first row.")]
        public void ImportFromStringRefusesBadTablesWithItsMessage(string text, string message)
        {
            var model = ParametricStudyModel.ImportFromString(text, out var errors);

            Assert.Null(model.RawData);
            Assert.Contains(message, errors);
        }

        [Fact]
        public void StudyWrittenToFileReadsBackWithDataChartsAndColours()
        {
            var model = Study();
            model.AddChart(model.CreateNewChartOrAddToExistingChart(SeriesTypes.Line, Axis(0), Axis(0, 1), true));
            var path = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".parametric");

            FileIO.WriteObjectAsJsonToFilePath(model, path);
            var read = FileIO.ReadObjectFromJsonFile<ParametricStudyModel>(path);
            File.Delete(path);

            Assert.Equal(model.RawData.DependentData, read.RawData.DependentData);
            Assert.Equal(model.ChartData[0].Title, read.ChartData[0].Title);
            Assert.Equal(2, read.ChartData[0].Series.Count);
            Assert.Equal(model.DependentColors.Select(c => c.ToArgb()), read.DependentColors.Select(c => c.ToArgb()));
        }

        [Fact]
        public void ProcessDataFindsRangesUniformityAndOffsets()
        {
            var model = Study();
            var processed = model.ProcessedData;

            Assert.Equal(new float[] { 10, -39 }, processed.DependentMinimums);
            Assert.Equal(new float[] { 80, -8 }, processed.DependentMaximums);
            Assert.Equal(new float[] { 1, 10 }, processed.IndependentMinimums);
            Assert.Equal(new float[] { 2, 40 }, processed.IndependentMaximums);
            // P at A = 2 runs over B: 20, 40, 80; P at B = 40 runs over A: 40, 80.
            Assert.Equal(new float[] { 20, 80 }, new[] { processed.DependentMinimumsPerIndependentPoint[0][0][1], processed.DependentMaximumsPerIndependentPoint[0][0][1] });
            Assert.Equal(new float[] { 40, 80 }, new[] { processed.DependentMinimumsPerIndependentPoint[0][1][2], processed.DependentMaximumsPerIndependentPoint[0][1][2] });
            Assert.Equal(new[] { true, false }, processed.IndependentIsUniform.Take(2));
            Assert.Equal(new[] { 3, 1 }, model.IndexOffsets);
            Assert.Equal(ParametricStudyModel.GetDutchFieldColor(5), model.IndependentColors[0]);
        }

        [Fact]
        public void ProcessDataTakesAnInputWithOneValueAsUniform()
        {
            var model = ParametricStudyModel.ImportFromString("In\tIn\tOut\nA\tB\tP\n1\t5\t10\n2\t5\t20\n", out var errors);
            Assert.Empty(errors);

            model.ProcessData();

            Assert.Equal(new[] { true, true }, model.ProcessedData.IndependentIsUniform.Take(2));
            Assert.Equal(new float[] { 5 }, model.ProcessedData.IndependentMinimums.Skip(1));
        }

        [Fact]
        public void DependentPointAndSlicesFollowTheIndependentIndices()
        {
            var model = Study();

            Assert.Equal(new float[] { 80, -38 }, model.GetDependentPoint(new List<int> { 1, 2 }));
            Assert.Equal(new[] { 1, 2 }, model.GetRunIndependentIndices(5));
            Assert.Equal(new float[] { 40, 80 }, model.GetDependentAtGivenIndependent(2, 1, 0));
            Assert.Equal(new float[] { 10, 15, 30, 40 }, model.GetCellBordersForIndependent(1));
        }

        [Theory]
        [InlineData(SeriesTypes.Line, ChartModel.ChartTypes.XY, 2, "P vs. A")]
        [InlineData(SeriesTypes.Heatmap, ChartModel.ChartTypes.XZ, 3, "P vs. A & B")]
        [InlineData(SeriesTypes.Surface3D, ChartModel.ChartTypes.XYZ, 3, "P vs. A & B")]
        public void CreateNewChartBuildsAxesAndSeriesForEachFamily(SeriesTypes type, ChartModel.ChartTypes chartType, int axes, string title)
        {
            var model = Study();
            var zIndices = chartType == ChartModel.ChartTypes.XY ? null : new List<int> { 1 };

            var chart = model.CreateNewChartOrAddToExistingChart(type, Axis(0), Axis(0), true, zDataSourceIndices: zIndices);

            var series = chart.Series[0];
            Assert.Equal(chartType, chart.ChartType);
            Assert.Equal(axes, chart.Axes.Count);
            Assert.Equal(title, series.Title);
            Assert.Equal(chart.Axes.Single(a => a.Value.AxisType == AxisModel.AxisTypes.Y).Key, series.YAxisKey);
            Assert.Equal((1f, 2f), (chart.Axes[series.XAxisKey].RangeMin, chart.Axes[series.XAxisKey].RangeMax));
            if (chartType != ChartModel.ChartTypes.XY)
            {
                Assert.Equal(AxisModel.AxisTypes.Z, chart.Axes[series.ZAxisKey].AxisType);
            }
            // Heatmap requires a colormap over its own dependent's range.
            Assert.Equal(type == SeriesTypes.Heatmap ? SeriesModel.ColorSources.Colormap : SeriesModel.ColorSources.YDataSource, series.ColorSource);
            Assert.Equal(type == SeriesTypes.Heatmap ? 80f : 1f, series.ColormapMaxValue);
        }

        [Fact]
        public void SeriesAddedToAnExistingChartUseItsAxis()
        {
            var model = Study();
            model.AddChart(model.CreateNewChartOrAddToExistingChart(SeriesTypes.Line, Axis(0), Axis(0), true));
            var yAxisKey = model.ChartData[0].Series[0].YAxisKey;

            var chart = model.CreateNewChartOrAddToExistingChart(SeriesTypes.Line, Axis(1),
                new List<Helper> { new Helper("Y", new List<int> { 1 }, yAxisKey) }, false, 0);

            Assert.Same(model.ChartData[0], chart);
            Assert.Equal(2, chart.Series.Count);
            Assert.Equal(yAxisKey, chart.Series[1].YAxisKey);
            Assert.Equal("Q vs. B", chart.Series[1].Title);
        }

        [Theory]
        [InlineData(SeriesTypes.Contour, "UniformDataCheck: z data source index '1' data is not uniform")]
        [InlineData(SeriesTypes.Line, "XIndependentsChecks: xAxis 'Axis' data source index '5' is larger than the maximum independent index '1'")]
        [InlineData(SeriesTypes.Heatmap, "YDependentsChecks: exactly 1 y Axis with exactly 1 data index is required for series type 'Heatmap'")]
        [InlineData(SeriesTypes.Scatter3D, "ZIndependentChecks: a z index is required for series type 'Scatter3D' but none were provided")]
        [InlineData(SeriesTypes.Bubble, "a bubble data source index is required for series type 'Bubble'")]
        [InlineData(SeriesTypes.Surface3D, "ColormapChecks: colormap use is invalid for series type 'Surface3D'")]
        [InlineData(SeriesTypes.Line, "SeriesStackingChecks: series stacking is invalid for series type 'Line'")]
        [InlineData(SeriesTypes.Column, "ProjectionChecks: Projection use was directed but the given projection index '0' is present in the x index list")]
        public void CreateNewChartRefusesWithTheFailedChecks(SeriesTypes type, string message)
        {
            var model = Study();
            var x = message.Contains("'5'") ? Axis(5) : Axis(0);
            var y = type == SeriesTypes.Heatmap ? Axis(0, 1) : Axis(0);
            var z = type == SeriesTypes.Scatter3D ? new List<int>() : new List<int> { 1 };

            var error = Assert.Throws<InvalidOperationException>(() => model.CreateNewChartOrAddToExistingChart(type, x, y, true,
                zDataSourceIndices: z, useColormap: type == SeriesTypes.Surface3D, colormapDataSourceIndex: 0,
                useProjection: type == SeriesTypes.Column, projectionDataSourceIndex: 0, stackSeries: type == SeriesTypes.Line));

            Assert.Contains(message, error.Message);
            Assert.Empty(model.ChartData);
        }

        [Fact]
        public void AxisRangesFollowTheDataAndStayPositiveOnLogAxes()
        {
            var model = Study();
            var chart = model.CreateNewChartOrAddToExistingChart(SeriesTypes.Line, Axis(1), Axis(1), true);
            var y = chart.Axes[chart.Series[0].YAxisKey];
            Assert.Equal((-39f, -8f), (y.RangeMin, y.RangeMax));

            y.UseLogScale = true;
            model.SetChartAllAxesVisibleRangesToDataExtents(chart, true, true);

            Assert.Equal((0.0001f, 0.0001f), (y.RangeMin, y.RangeMax));
            Assert.Equal((10f, 40f), (chart.Axes[chart.Series[0].XAxisKey].RangeMin, chart.Axes[chart.Series[0].XAxisKey].RangeMax));
        }

        [Fact]
        public void RawResultsTableHasOneRowPerRun()
        {
            var model = Study();
            model.RawData.ConvergenceFlag = new List<bool> { true, true, true, true, false, true };

            DataTable table = model.GetRawResultsDataTable();

            Assert.Equal(new[] { "Run", "Ind 1: A", "Ind 2: B", "Dep 1: P", "Dep 2: Q", "Converged", "Warnings" },
                         table.Columns.Cast<DataColumn>().Select(c => c.ColumnName));
            Assert.Equal(6, table.Rows.Count);
            Assert.Equal(new object[] { 5, 2f, 20f, 40f, -18f, false, "" }, table.Rows[4].ItemArray);
        }

        [Fact]
        public void RunSetupInformationListsStudyAndData()
        {
            var model = Study();
            model.StudyInfo.RunLog.Add("done");

            var text = model.GetFormattedRunSetupInformation().ToString();

            Assert.Contains("Study Name: Imported Study", text);
            Assert.Contains("Application Source: Clipboard Import", text);
            Assert.Contains("\tCollection #1 - 'B'", text);
            Assert.Contains("\tDependent #1", text);
            Assert.EndsWith("=== Run Log ===" + Environment.NewLine + "\tdone" + Environment.NewLine, text);
        }

        [Fact]
        public void SeriesTextIsTheCurrentSliceOrGrid()
        {
            var model = Study();
            var line = model.CreateNewChartOrAddToExistingChart(SeriesTypes.Line, Axis(1), Axis(0), true).Series[0];
            var grid = model.CreateNewChartOrAddToExistingChart(SeriesTypes.Heatmap, Axis(0), Axis(1), true,
                zDataSourceIndices: new List<int> { 1 }).Series[0];

            // Copying a chart's data passes the study's own current slice, which must not move.
            var slice = new List<int> { 1, 0 };
            var lineText = line.GetTextRepresentation(model, slice);
            var gridText = grid.GetTextRepresentation(model, slice);

            Assert.Equal(new List<int> { 1, 0 }, slice);

            Assert.EndsWith("X\tY" + Environment.NewLine + "10\t20" + Environment.NewLine + "20\t40" + Environment.NewLine + "40\t80" + Environment.NewLine, lineText);
            Assert.EndsWith("\t10\t20\t40" + Environment.NewLine + "1\t-9\t-19\t-39" + Environment.NewLine + "2\t-8\t-18\t-38" + Environment.NewLine, gridText);
        }

        [Fact]
        public void TestGenWritesChartsOfEveryType()
        {
            ExampleData.TestGen();

            foreach (var info in SeriesModel.SeriesTypeInfos.Values)
            {
                var path = Path.Combine(AppContext.BaseDirectory, "Test Charts", "TEST_" + info.Name + "Charts.parametric");
                var charts = FileIO.ReadObjectFromJsonFile<ParametricStudyModel>(path).ChartData.Values;
                // The generated Z source (Bravo) is spaced geometrically, which contours refuse.
                Assert.Equal(info.AllowsNonUniformData, charts.Any());
                Assert.All(charts, chart => Assert.Equal(info.ChartType, chart.ChartType));
            }
        }
    }
}
