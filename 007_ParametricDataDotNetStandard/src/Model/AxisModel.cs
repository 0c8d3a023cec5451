using ParametricDataDotNetStandard.Generic;
using System.Drawing;

namespace ParametricDataDotNetStandard.Model
{
  public class AxisModel
  {
    /// <summary>
    /// AddAxis overwrites AxisType with the type passed to it.
    /// </summary>
    public enum AxisTypes { X, Y, Z };
    public AxisTypes AxisType { get; set; }

    // User-defined name
    public string Title { get; set; } = string.Empty;

    /// <summary>
    /// The key is shown one-based: AxisKey 2 on a Y axis gives "[Y Axis 3]".
    /// </summary>
    public string TitleWithKey => $"{Title} [{AxisType} Axis {AxisKey + 1}]";

    /// <summary>
    /// Set by ChartModel.AddAxis to the axis's dictionary key, so the two stay equal when added
    /// that way.
    /// </summary>
    public int AxisKey { get; set; }

    public override string ToString()
    {
      // Lists every property of AxisModel, including the derived TitleWithKey.
      return PropertyPrinter.AllPropsToString(typeof(AxisModel), this);
    }

    public bool ShowSourceName { get; set; }

    // Font size for the title
    public float FontSize { get; set; } = 18;

    // Apply log transformation to ALL datasource values assigned to this axis
    // Data source cannot contain negative values
    public bool UseLogScale { get; set; }

    // Vary from + to - (not left to right), always puts zero on a grid line
    public bool ReverseOrder { get; set; }

    public bool UseScientificNotation { get; set; }

    // Show tick labels on right rather than left, for y axis,
    // or top rather than bottom, for x axis
    public bool UseFarAxisPosition { get; set; }

    // Min and max for this axis; these values are inclusive
    public float RangeMin { get; set; }
    /// <summary>
    /// Together with RangeMin, gives the bounds that tick and gridline spacing divide; with spacing
    /// 1 and minor spacing 0.25, each major step holds four minor steps.
    /// </summary>
    public float RangeMax { get; set; }

    // How many places [0 - 15] of the ToString value
    // to display on each tick 
    public int NumDecimalDigits { get; set; } = 2;

    // Draw a colored band behind every other tick  
    public bool ShowGridBands { get; set; }

    // Compute a spacing in every case?  
    public bool AutomaticGridlineSpacing { get; set; } = true;

    // Show or not 
    public bool MajorGridlineVisible { get; set; } = true;

    // Must be >= MinorGridlineSpacing; must be either zero or 
    // an integer multiple of it
    public float MajorGridlineSpacing { get; set; } = 1;

    // [1 - 5]
    public int MajorGridlineWeight { get; set; } = 2;

    // Gridline color [default/custom]
    public bool MajorGridlineUseDefaultColor { get; set; } = true;
    /// <summary>
    /// Only used when MajorGridlineUseDefaultColor is false.
    /// </summary>
    public Color MajorGridlineCustomColor { get; set; } = Color.DarkGray;

    // Show or not 
    public bool MinorGridlineVisible { get; set; }

    // Must be <= MajorGridlineSpacing; must be either zero or
    // an integer divisor of it
    public float MinorGridlineSpacing { get; set; } = 0.25f;

    // [0 - 5]
    public int MinorGridlineWeight { get; set; } = 1;

    // Gridline color [default/custom]
    public bool MinorGridlineUseDefaultColor { get; set; } = true;
    /// <summary>
    /// Only used when MinorGridlineUseDefaultColor is false.
    /// </summary>
    public Color MinorGridlineCustomColor { get; set; } = Color.LightGray;

    // Show or not  
    public bool ZeroGridlineVisible { get; set; } = true;

    // [1 - 5]
    public int ZeroGridlineWeight { get; set; } = 4;

    // Gridline color [default/custom]
    public bool ZeroGridlineUseDefaultColor { get; set; } = true;
    /// <summary>
    /// Only used when ZeroGridlineUseDefaultColor is false.
    /// </summary>
    public Color ZeroGridlineCustomColor { get; set; } = Color.Black;
  }
}
