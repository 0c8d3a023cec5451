/*
 * Holds the settings of one chart series: its type, the independent and dependent data sources
 * that feed its axes, the axis keys, and its line, marker, color, colormap, bubble, band, stacking
 * and projection options. A static table, filled once by InitializeSeriesTypeInfos, tells callers
 * what each series type permits or requires and which chart type it belongs to.
 * GetTextRepresentation reads a ParametricStudyModel through RawData and GetDependentPoint and
 * writes one slice of the study as tab-separated text. XY series get a two-column list and the
 * rest get a grid. ToString lists every property through PropertyPrinter.
 */
namespace ParametricDataDotNetStandard.Model
{
    using ParametricDataDotNetStandard.Generic;
    using System;
    using System.Collections.Generic;
    using System.Collections.ObjectModel;
    using System.ComponentModel;
    using System.Drawing;
    using System.Text;

    public class SeriesModel
    {
        /// <summary>
        /// Immutable description of one series type: all properties are get-only and set once in
        /// the constructor.
        /// </summary>
        public class SeriesTypeInfo
        {
            public String Name { get; }
            public ChartModel.ChartTypes ChartType { get; }
            public bool RequiresBubbleSizeDataSource { get; }
            public bool AllowsCustomColormapDataSource { get; }
            public bool RequiresColormap { get; }
            public bool RequiresZDataSource { get; }
            public bool AllowsProjectionDataSource { get; }
            public bool AllowsMultipleYDataSources { get; }
            public bool AllowsMultipleXDataSources { get; }
            public bool AllowsMultipleZDataSources { get; }
            public bool AllowsMultipleAxes { get; }
            public bool AllowsStacking { get; }
            public bool AllowsNonUniformData { get; }

            /// <summary>
            /// The parameter order differs from the property order above, and the table passes
            /// positional booleans, so each entry follows this signature: multiple Y, X, Z sources,
            /// Z required, bubble size required, custom colormap allowed, colormap required,
            /// projection allowed, stacking allowed, non-uniform data allowed.
            /// </summary>
            public SeriesTypeInfo(String name, ChartModel.ChartTypes chartType, bool allowsMultipleYDataSources,
                                  bool allowsMultipleXDataSources, bool allowsMultipleZDataSources, bool requiresZDataSource,
                                  bool requiresBubbleSizeDataSource, bool allowsCustomColormapDataSource,
                                  bool requiresColormap, bool allowsProjectionDataSource, bool allowsStacking, bool allowsNonUniformData)
            {
                this.Name = name;
                this.ChartType = chartType;
                this.AllowsMultipleYDataSources = allowsMultipleYDataSources;
                this.AllowsMultipleXDataSources = allowsMultipleXDataSources;
                this.AllowsMultipleZDataSources = allowsMultipleZDataSources;
                this.RequiresZDataSource = requiresZDataSource;
                this.RequiresBubbleSizeDataSource = requiresBubbleSizeDataSource;
                this.AllowsCustomColormapDataSource = allowsCustomColormapDataSource;
                this.RequiresColormap = requiresColormap;
                this.AllowsProjectionDataSource = allowsProjectionDataSource;
                // Not a parameter but derived from the chart type, so only the XY types (Line,
                // Area, Column, Bubble) allow multiple axes.
                this.AllowsMultipleAxes = chartType == ChartModel.ChartTypes.XY;
                this.AllowsStacking = allowsStacking;
                this.AllowsNonUniformData = allowsNonUniformData;
            }
        }

        public enum Colormaps
        {
            Viridis,
            Turbo,
            Plasma,
            Greys,
            Spring,
            Summer,
            Autumn,
            Winter,
            Cool,
            Hot,
            Coolwarm,
            Seismic,
            HSV
        }
        public enum LineStyles
        {
            /// <summary>
            /// The Description attribute carries spaced display text where the member name has
            /// none, e.g. "Dash Dot" for DashDot.
            /// </summary>
            [Description("Solid")] Solid,
            [Description("Dot")] Dot,
            [Description("Dash")] Dash,
            [Description("Dash Dot")] DashDot,
            [Description("Long Dash")] LongDash,
            [Description("Long Dash Dot")] LongDashDot,
            [Description("Long Dash Dot Dot")] LongDashDotDot
        }

        public enum MarkerTypes 
        { 
            Circle, 
            Square, 
            Triangle, 
            Cross, 
            InvertedTriangle, 
            X 
        }

        public enum SeriesTypes
        {
            Line,
            Area,
            Column,
            Bubble,
            Contour,
            Heatmap,
            Scatter3D,
            Column3D,
            Waterfall3D,
            Surface3D,
            Bubble3D
        }

        public SeriesTypes SeriesType { get; set; }
        public String Title { get; set; } = String.Empty;
        /// <summary>
        /// SeriesKey is shown one-based: Title "Flow" with SeriesKey 0 gives "Flow [Series 1]".
        /// </summary>
        public String TitleWithKey { get { return string.Format("{0} [Series {1}]", this.Title, this.SeriesKey + 1); } }
        public int SeriesKey { get; set; }
        /// <summary>
        /// X and Z index the independent collections of RawData, while Y indexes the dependent
        /// parameters and the dependent point values, as GetTextRepresentation uses them.
        /// </summary>
        public int XDataSourceIndex { get; set; }
        public int YDataSourceIndex { get; set; }
        public int ZDataSourceIndex { get; set; }
        public int XAxisKey { get; set; }
        public int YAxisKey { get; set; }
        public int ZAxisKey { get; set; }
        public LineStyles LineStyle { get; set; }
        public MarkerTypes MarkerType { get; set; }

        public bool LineShow { get; set; } = true;
        public int LineWidth { get; set; } = 2;
        public bool MarkerShow { get; set; } = true;
        public float MarkerSize { get; set; } = 6f;

        public enum ColorSources
        {
            YDataSource,
            Custom,
            Colormap
        }

        /// <summary>
        /// Built once when the class is initialized and indexed by SeriesType, as in
        /// GetTextRepresentation.
        /// </summary>
        public static readonly ReadOnlyDictionary<SeriesTypes, SeriesTypeInfo> SeriesTypeInfos = InitializeSeriesTypeInfos();

        public ColorSources ColorSource { get; set; }
        public Color ColorCustom { get; set; } = Color.Red;
        public Colormaps Colormap { get; set; }
        public bool ColormapSourceIsIndependent { get; set; }
        public int ColormapDataSourceIndex { get; set; }
        public float ColormapMinValue { get; set; }
        /// <summary>
        /// With the minimum's default of 0, the colormap range starts as 0 to 1.
        /// </summary>
        public float ColormapMaxValue { get; set; } = 1;
        public bool ColormapShowLegend { get; set; } = true;
        public int BubbleDataSourceIndex { get; set; }
        public float BubbleMaxPixelSize { get; set; } = 10;
        public bool BubbleAutoRange { get; set; } = true;
        public float BubbleScaleFactor { get; set; } = 1f;
        public bool ShowMaxMinBand { get; set; }
        public float MaxMinBandOpacity { get; set; } = 0.1f;
        public int StackingGroup { get; set; }
        public bool UseProjection { get; set; }
        public int ProjectionDataSourceIndex { get; set; }

        /// <summary>
        /// Output comes from reflection over SeriesModel's public properties, so the computed
        /// TitleWithKey is listed alongside Title.
        /// </summary>
        public override String ToString()
        {
            return PropertyPrinter.AllPropsToString(typeof(SeriesModel), this);
        }

        private static ReadOnlyDictionary<SeriesTypes, SeriesTypeInfo> InitializeSeriesTypeInfos()
        {
            Dictionary<SeriesTypes, SeriesTypeInfo> result = new Dictionary<SeriesTypes, SeriesTypeInfo>();

            // Every SeriesTypes member has a case here, so every member gets an entry; a member
            // added without a case would be missing, and indexing SeriesTypeInfos with it would
            // throw KeyNotFoundException.
            foreach (SeriesTypes type in Enum.GetValues(typeof(SeriesTypes)))
            {
                switch (type)
                {
                    // Across the table, only Area and Column allow stacking, only Contour rejects
                    // non-uniform data, Bubble and Bubble3D require a bubble size source, Contour
                    // and Heatmap are the XZ types and require a colormap, and Heatmap alone
                    // allows neither multiple sources nor projection.
                    case SeriesTypes.Line:
                        result.Add(type, new SeriesTypeInfo(
                                         "Line", ChartModel.ChartTypes.XY, true, true, false, false, false, true, false, true, false, true));
                        break;
                    case SeriesTypes.Area:
                        result.Add(type, new SeriesTypeInfo(
                                         "Area", ChartModel.ChartTypes.XY, true, true, false, false, false, true, false, true, true, true));
                        break;
                    case SeriesTypes.Column:
                        result.Add(type, new SeriesTypeInfo(
                                         "Column", ChartModel.ChartTypes.XY, true, true, false, false, false, true, false, true, true, true));
                        break;
                    case SeriesTypes.Bubble:
                        result.Add(type, new SeriesTypeInfo(
                                         "Bubble", ChartModel.ChartTypes.XY, true, true, false, false, true, true, false, true, false, true));
                        break;
                    case SeriesTypes.Contour:
                        result.Add(type, new SeriesTypeInfo(
                                         "Contour", ChartModel.ChartTypes.XZ, true, true, true, true, false, false, true, true, false, false));
                        break;
                    case SeriesTypes.Heatmap:
                        result.Add(type, new SeriesTypeInfo(
                                         "Heatmap", ChartModel.ChartTypes.XZ, false, false, false, true, false, false, true, false, false, true));
                        break;
                    case SeriesTypes.Scatter3D:
                        result.Add(type, new SeriesTypeInfo(
                                         "3D Scatter", ChartModel.ChartTypes.XYZ, true, true, true, true, false, true, false, true, false, true));
                        break;
                    case SeriesTypes.Column3D:
                        result.Add(type, new SeriesTypeInfo(
                                         "3D Column", ChartModel.ChartTypes.XYZ, true, true, true, true, false, true, false, true, false, true));
                        break;
                    case SeriesTypes.Waterfall3D:
                        result.Add(type, new SeriesTypeInfo(
                                         "3D Waterfall", ChartModel.ChartTypes.XYZ, true, true, true, true, false, true, false, true, false, true));
                        break;
                    case SeriesTypes.Surface3D:
                        result.Add(type, new SeriesTypeInfo(
                                         "3D Surface", ChartModel.ChartTypes.XYZ, true, true, true, true, false, false, false, true, false, true));
                        break;
                    case SeriesTypes.Bubble3D:
                        result.Add(type, new SeriesTypeInfo(
                                         "3D Bubble", ChartModel.ChartTypes.XYZ, true, true, true, true, true, true, false, true, false, true));
                        break;
                }
            }

            // Wrapping the dictionary keeps callers from adding or removing entries through the
            // public field.
            return new ReadOnlyDictionary<SeriesTypes, SeriesTypeInfo>(result);
        }

        /// <summary>
        /// Writes a tab-separated table for the current series. The swept positions are stepped in
        /// a copy, so the caller's currentIndices (the study's current slice) stay as they were.
        /// </summary>
        public String GetTextRepresentation(ParametricStudyModel model, List<int> currentIndices)
        {
            currentIndices = new List<int>(currentIndices);
            StringBuilder output = new StringBuilder();

            // Only XY series take the two-column path; XZ and XYZ series are written as an X-by-Z
            // grid.
            if (SeriesTypeInfos[this.SeriesType].ChartType == ChartModel.ChartTypes.XY)
            {
                // [0] picks the first parameter name of the independent collection, matching the
                // [0] data list read below.
                output.AppendLine($"X Data Source:\t{model.RawData.IndependentParameterNames[XDataSourceIndex][0]}");
                output.AppendLine($"Y Data Source:\t{model.RawData.DependentParameterNames[YDataSourceIndex]}");
                output.AppendLine($"X\tY");

                int xCount = model.RawData.IndependentData[XDataSourceIndex][0].Count;
                List<List<List<float>>> independentData = model.RawData.IndependentData;

                // Only the X position moves while every other independent index keeps the caller's
                // value, so the Y column is one cut through the study; X values 1, 2, 3 give three
                // rows of X, a tab, then Y.
                for (int i = 0; i < xCount; i++)
                {
                    currentIndices[XDataSourceIndex] = i;

                    float xVal = independentData[XDataSourceIndex][0][i];
                    float yVal = model.GetDependentPoint(currentIndices)[YDataSourceIndex];

                    output.AppendLine($"{xVal}\t{yVal}");
                }
            }   
            else
            {
                // The bracketed notes tell the reader which grid header holds which source.
                output.AppendLine($"X Data Source:\t{model.RawData.IndependentParameterNames[XDataSourceIndex][0]}\t[Left Header]");
                output.AppendLine($"Z Data Source:\t{model.RawData.IndependentParameterNames[ZDataSourceIndex][0]}\t[Top Header]");
                output.AppendLine($"Y Data Source:\t{model.RawData.DependentParameterNames[YDataSourceIndex]}");

                int xCount = model.RawData.IndependentData[XDataSourceIndex][0].Count;
                int zCount = model.RawData.IndependentData[ZDataSourceIndex][0].Count;

                List<List<List<float>>> independentData = model.RawData.IndependentData;

                for (int i = 0; i < xCount; i++)
                {
                    // The header row is written once before the first data row: an empty corner
                    // cell, then each Z value.
                    if (i == 0)
                    {
                        output.AppendLine("\t" + String.Join("\t", independentData[ZDataSourceIndex][0]));
                    }

                    currentIndices[XDataSourceIndex] = i;

                    for (int j = 0; j < zCount; j++)
                    {
                        if (j == 0)
                        {
                            // Each row opens with its X value, followed by one tab-separated Y per
                            // Z value; X {1,2} and Z {10,20} give a header plus two rows of two
                            // values.
                            output.Append(independentData[XDataSourceIndex][0][i]);
                        }

                        // Z moves fastest: for each X, every Z index is visited before the next X.
                        currentIndices[ZDataSourceIndex] = j;
                        float yVal = model.GetDependentPoint(currentIndices)[YDataSourceIndex];

                        output.Append("\t" + yVal);
                    }
                    output.AppendLine();
                }
            }

            return output.ToString();
        }
    }
}
