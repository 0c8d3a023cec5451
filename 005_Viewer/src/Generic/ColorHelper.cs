namespace Viewer.Generic;

/// <summary>
/// Converts between the model's System.Drawing colours and the WPF colours the views draw with.
/// </summary>
internal static class ColorHelper
{
    internal static System.Windows.Media.Color ToMediaColor(this System.Drawing.Color color)
    {
        return System.Windows.Media.Color.FromArgb(color.A, color.R, color.G, color.B);
    }

    internal static System.Drawing.Color ToDrawingColor(this System.Windows.Media.Color color)
    {
        return System.Drawing.Color.FromArgb(color.A, color.R, color.G, color.B);
    }
}
