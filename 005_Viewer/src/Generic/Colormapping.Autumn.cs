/*
 * Builds a fixed 128-entry palette running from pure red to yellow and returns it as an immutable
 * list of WPF colors. Every entry is fully opaque, with red held at 255 and blue at 0, so only the
 * green channel changes along the list. The property is the only member here, and each read
 * creates the array and converts it, so callers share no state.
 */
using System.Collections.Immutable;
using System.Windows.Media;

namespace Viewer.Generic;
internal static partial class Colormapping
{
    /// <summary>
    /// Entries run from low to high. Index 0 is opaque red (A 255, R 255, G 0, B 0), and index 127
    /// is opaque yellow (A 255, R 255, G 255, B 0). Index 64, just past the middle, has green 129.
    /// Returning IImmutableList instead of the array means a caller cannot overwrite an entry and
    /// change the palette for later readers. Code that maps a value onto this list can rely on
    /// Count being 128 on every read.
    /// </summary>
    internal static IImmutableList<Color> Autumn
    {
        // The getter has no cache, so every access allocates a new 128-element array and a new
        // immutable list. Code that reads the palette in a per-pixel or per-frame loop should read
        // it once and keep the result. Two reads give equal contents but separate list objects.
        get
        {
            // Color.FromArgb takes alpha, red, green and blue in that order. The array size is
            // written as 128 next to an initializer, so the compiler rejects the file if an entry
            // is added or removed without changing the size, which keeps the count fixed. Green
            // climbs by 2 per entry through the first 64 values, from 0 to 126. It then jumps by 3
            // to 129 and climbs by 2 again up to 255. The first half therefore holds even green
            // values and the second half odd ones, and the last entry reaches full 255.
            var colormap = new Color[128]
            {
                Color.FromArgb(255,255,0,0),
                Color.FromArgb(255,255,2,0),
                Color.FromArgb(255,255,4,0),
                Color.FromArgb(255,255,6,0),
                Color.FromArgb(255,255,8,0),
                Color.FromArgb(255,255,10,0),
                Color.FromArgb(255,255,12,0),
                Color.FromArgb(255,255,14,0),
                Color.FromArgb(255,255,16,0),
                Color.FromArgb(255,255,18,0),
                Color.FromArgb(255,255,20,0),
                Color.FromArgb(255,255,22,0),
                Color.FromArgb(255,255,24,0),
                Color.FromArgb(255,255,26,0),
                Color.FromArgb(255,255,28,0),
                Color.FromArgb(255,255,30,0),
                Color.FromArgb(255,255,32,0),
                Color.FromArgb(255,255,34,0),
                Color.FromArgb(255,255,36,0),
                Color.FromArgb(255,255,38,0),
                Color.FromArgb(255,255,40,0),
                Color.FromArgb(255,255,42,0),
                Color.FromArgb(255,255,44,0),
                Color.FromArgb(255,255,46,0),
                Color.FromArgb(255,255,48,0),
                Color.FromArgb(255,255,50,0),
                Color.FromArgb(255,255,52,0),
                Color.FromArgb(255,255,54,0),
                Color.FromArgb(255,255,56,0),
                Color.FromArgb(255,255,58,0),
                Color.FromArgb(255,255,60,0),
                Color.FromArgb(255,255,62,0),
                Color.FromArgb(255,255,64,0),
                Color.FromArgb(255,255,66,0),
                Color.FromArgb(255,255,68,0),
                Color.FromArgb(255,255,70,0),
                Color.FromArgb(255,255,72,0),
                Color.FromArgb(255,255,74,0),
                Color.FromArgb(255,255,76,0),
                Color.FromArgb(255,255,78,0),
                Color.FromArgb(255,255,80,0),
                Color.FromArgb(255,255,82,0),
                Color.FromArgb(255,255,84,0),
                Color.FromArgb(255,255,86,0),
                Color.FromArgb(255,255,88,0),
                Color.FromArgb(255,255,90,0),
                Color.FromArgb(255,255,92,0),
                Color.FromArgb(255,255,94,0),
                Color.FromArgb(255,255,96,0),
                Color.FromArgb(255,255,98,0),
                Color.FromArgb(255,255,100,0),
                Color.FromArgb(255,255,102,0),
                Color.FromArgb(255,255,104,0),
                Color.FromArgb(255,255,106,0),
                Color.FromArgb(255,255,108,0),
                Color.FromArgb(255,255,110,0),
                Color.FromArgb(255,255,112,0),
                Color.FromArgb(255,255,114,0),
                Color.FromArgb(255,255,116,0),
                Color.FromArgb(255,255,118,0),
                Color.FromArgb(255,255,120,0),
                Color.FromArgb(255,255,122,0),
                Color.FromArgb(255,255,124,0),
                Color.FromArgb(255,255,126,0),
                Color.FromArgb(255,255,129,0),
                Color.FromArgb(255,255,131,0),
                Color.FromArgb(255,255,133,0),
                Color.FromArgb(255,255,135,0),
                Color.FromArgb(255,255,137,0),
                Color.FromArgb(255,255,139,0),
                Color.FromArgb(255,255,141,0),
                Color.FromArgb(255,255,143,0),
                Color.FromArgb(255,255,145,0),
                Color.FromArgb(255,255,147,0),
                Color.FromArgb(255,255,149,0),
                Color.FromArgb(255,255,151,0),
                Color.FromArgb(255,255,153,0),
                Color.FromArgb(255,255,155,0),
                Color.FromArgb(255,255,157,0),
                Color.FromArgb(255,255,159,0),
                Color.FromArgb(255,255,161,0),
                Color.FromArgb(255,255,163,0),
                Color.FromArgb(255,255,165,0),
                Color.FromArgb(255,255,167,0),
                Color.FromArgb(255,255,169,0),
                Color.FromArgb(255,255,171,0),
                Color.FromArgb(255,255,173,0),
                Color.FromArgb(255,255,175,0),
                Color.FromArgb(255,255,177,0),
                Color.FromArgb(255,255,179,0),
                Color.FromArgb(255,255,181,0),
                Color.FromArgb(255,255,183,0),
                Color.FromArgb(255,255,185,0),
                Color.FromArgb(255,255,187,0),
                Color.FromArgb(255,255,189,0),
                Color.FromArgb(255,255,191,0),
                Color.FromArgb(255,255,193,0),
                Color.FromArgb(255,255,195,0),
                Color.FromArgb(255,255,197,0),
                Color.FromArgb(255,255,199,0),
                Color.FromArgb(255,255,201,0),
                Color.FromArgb(255,255,203,0),
                Color.FromArgb(255,255,205,0),
                Color.FromArgb(255,255,207,0),
                Color.FromArgb(255,255,209,0),
                Color.FromArgb(255,255,211,0),
                Color.FromArgb(255,255,213,0),
                Color.FromArgb(255,255,215,0),
                Color.FromArgb(255,255,217,0),
                Color.FromArgb(255,255,219,0),
                Color.FromArgb(255,255,221,0),
                Color.FromArgb(255,255,223,0),
                Color.FromArgb(255,255,225,0),
                Color.FromArgb(255,255,227,0),
                Color.FromArgb(255,255,229,0),
                Color.FromArgb(255,255,231,0),
                Color.FromArgb(255,255,233,0),
                Color.FromArgb(255,255,235,0),
                Color.FromArgb(255,255,237,0),
                Color.FromArgb(255,255,239,0),
                Color.FromArgb(255,255,241,0),
                Color.FromArgb(255,255,243,0),
                Color.FromArgb(255,255,245,0),
                Color.FromArgb(255,255,247,0),
                Color.FromArgb(255,255,249,0),
                Color.FromArgb(255,255,251,0),
                Color.FromArgb(255,255,253,0),
                Color.FromArgb(255,255,255,0)
            };
            // ToImmutableList copies the array's elements into the new list, so the local array
            // cannot affect the returned colors and is dropped once the getter returns.
            return colormap.ToImmutableList();
        }
    }
}
