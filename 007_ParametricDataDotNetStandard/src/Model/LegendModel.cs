using System.ComponentModel;

using ParametricDataDotNetStandard.Generic;

namespace ParametricDataDotNetStandard.Model
{
  public class LegendModel
  {
    /// <summary>
    /// Description attributes hold the display text, with spaces, for each location.
    /// </summary>
    public enum Locations
    {
      [Description("Top Left")]
      TopLeft,

      [Description("Top")]
      Top,

      [Description("Top Right")]
      TopRight,

      [Description("Left")]
      Left,

      [Description("Right")]
      Right,

      [Description("Bottom Left")]
      BottomLeft,

      [Description("Bottom")]
      Bottom,

      [Description("Bottom Right")]
      BottomRight
    }

    public bool Show { get; set; } = true;

    // Display all combinations or not
    public bool ShowIndependents { get; set; }

    /// <summary>
    /// Skip all graphics drawing if false
    /// </summary>
    public bool ShowChecks { get; set; } = true;

    /// <summary>
    /// Defaults to Bottom, centred below the chart.
    /// </summary>
    public Locations Location { get; set; } = Locations.Bottom;

    /// <summary>
    /// Determines how to layout legend entries
    /// Allows us to put legend inside chart, if there's space
    /// </summary>
    public bool InsideChart { get; set; }

    public override string ToString()
    {
      // Lists every property of LegendModel in one string.
      return PropertyPrinter.AllPropsToString(typeof(LegendModel), this);
    }
  }
}
