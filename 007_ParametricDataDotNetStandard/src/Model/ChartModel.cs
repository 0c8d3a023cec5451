/*
 * Holds one chart's display settings plus its axes and series, each stored under an integer key
 * that the Add methods assign. AddSeries first checks that the series' chart type matches the
 * chart's, then sets ChartType from that series, so the first series added decides the chart type.
 * The query methods return the distinct data source indices of every series bound to a given axis
 * key.
 */
using System.Collections.Generic;
using System.Linq;
using ParametricDataDotNetStandard.Generic;

namespace ParametricDataDotNetStandard.Model
{
  public class ChartModel
  {
    public enum ChartTypes { XY, XZ, XYZ };
    public ChartTypes ChartType { get; set; }

    // User-defined name
    public string Title { get; set; } = string.Empty;

    /// <summary>
    /// The stored key is zero-based but shown one-based, so ChartKey 0 displays as "[Chart 1]".
    /// </summary>
    public string TitleWithKey => $"{Title} [Chart {ChartKey + 1}]";

    public int ChartKey { get; set; }

    // Font size for the title
    public float TitleFontSize { get; set; } = 24;

    // Displays in upper-left corner of chart
    public bool ShowTitle { get; set; } = true;

    public bool ShowRollover { get; set; } = true;

    public bool ShowCrosshair { get; set; }

    public bool ShowLegend { get; set; } = true;

    public LegendModel LegendData { get; set; } = new LegendModel();

    // KeyValuePair.Key is the AxisKey of the AxisModel
    public Dictionary<int, AxisModel> Axes { get; set; } = new Dictionary<int, AxisModel>();

    /// <summary>
    /// Keys are the SeriesKey values that AddSeries assigns.
    /// </summary>
    public Dictionary<int, SeriesModel> Series { get; set; } = new Dictionary<int, SeriesModel>();

    public HashSet<int> GetXDataSourceIndiciesOnXAxis(int xAxisKey)
    {
      // A HashSet is used because several series can share one data source, so repeated indices
      // collapse to one entry.
      return new HashSet<int>(from baseSeries in Series
                              where baseSeries.Value.XAxisKey == xAxisKey
                              select baseSeries.Value.XDataSourceIndex);
    }

    public HashSet<int> GetYDataSourceIndiciesOnYAxis(int yAxisKey)
    {
      return new HashSet<int>(from baseSeries in Series
                              where baseSeries.Value.YAxisKey == yAxisKey
                              select baseSeries.Value.YDataSourceIndex);
    }

    /// <summary>
    /// Matches series by their Y axis key but returns their Z data source indices.
    /// </summary>
    public HashSet<int> GetZDataSourceIndiciesOnYAxis(int yAxisKey)
    {
      return new HashSet<int>(from baseSeries in Series
                              where baseSeries.Value.YAxisKey == yAxisKey
                              select baseSeries.Value.ZDataSourceIndex);
    }

    public HashSet<int> GetZDataSourceIndiciesOnZAxis(int zAxisKey)
    {
      return new HashSet<int>(from baseSeries in Series
                              where baseSeries.Value.ZAxisKey == zAxisKey
                              select baseSeries.Value.ZDataSourceIndex);
    }

    public override string ToString()
    {
      return PropertyPrinter.AllPropsToString(typeof(ChartModel), this);
    }

    #region Add
    public void AddAxis(AxisModel axisModel, AxisModel.AxisTypes axisType)
    {
      // The new key is one past the largest existing key, or 0 when empty; with keys {0, 2} the
      // next is 3. Keys below the maximum are never reused.
      int axisModelKey = Axes.Count == 0 ? 0 : Axes.Keys.Max() + 1;
      axisModel.AxisKey = axisModelKey;
      axisModel.AxisType = axisType;
      Axes.Add(axisModelKey, axisModel);
    }

    public bool IsNewSeriesTypeCompatible(SeriesModel newSeriesModel)
    {
      // An empty chart accepts any series type; otherwise the series type's chart type must equal
      // ChartType.
      if (Series.Count > 0)
      {
        // Incompatible if the chart types differ
        return SeriesModel.SeriesTypeInfos[newSeriesModel.SeriesType].ChartType == ChartType;
      }

      // Compatible if no series in chart
      return true;
    }

    public void AddSeries(SeriesModel seriesModel)
    {
      // Check configuration compatibility
      if (!IsNewSeriesTypeCompatible(seriesModel))
      {
        throw new System.InvalidOperationException(
          $"An attempt to add a series type incompatible with this chart was made");
      }

      // Runs on every add, but only changes ChartType for the first series, because the check
      // above rejects any mismatch.
      ChartType = SeriesModel.SeriesTypeInfos[seriesModel.SeriesType].ChartType;

      int seriesKey = Series.Count == 0 ? 0 : Series.Keys.Max() + 1;
      seriesModel.SeriesKey = seriesKey;
      Series.Add(seriesKey, seriesModel);
    }
    #endregion

    public bool ShowChartExpandedInExplorer { get; set; }
    public bool ShowAxesExpandedInExplorer { get; set; }
    public bool ShowSeriesExpandedInExplorer { get; set; }
  }
}
