/*
 * Builds a fixed 128-color opaque gradient that runs from dark blue through pale blue to
 * near-white, then through pale red to dark red, and hands it out as an immutable list. Each read
 * of the property fills a span with literal colors and copies them into a new list, so no state is
 * kept between calls and no call order matters.
 */
using System;
using System.Collections.Immutable;
using System.Windows.Media;

namespace Viewer.Generic;

internal static partial class Colormapping
{
    /// <summary>
    /// Index 0 is (0,0,76) and index 127 is (128,0,0). Indices 63 (251,251,255) and 64
    /// (255,251,251) form the pale middle, and the table holds no pure white entry. The blue half
    /// and the red half each have 64 entries.
    /// </summary>
    internal static IImmutableList<Color> Seismic
    {
        // Nothing is cached, so every access allocates a fresh 128-element list. Callers that read
        // the table often can hold on to one result, because the list cannot change.
        get
        {
            // The literal holds four runs of 32 colors, checked entry by entry. In the first run
            // red and green stay 0 while blue climbs from 76 to 251 in steps of 5 or 6. In the
            // second run blue stays 255 while red and green climb together from 2 to 251, mostly
            // in steps of 8 with one step of 9 (122 to 131). The third run mirrors the second with
            // red fixed at 255 while green and blue fall from 251 to 2. In the fourth run red
            // falls from 252 to 128 in steps of 4 with green and blue at 0. Alpha is 255
            // everywhere, so every color is fully opaque. Adding or removing entries changes the
            // count of 128 that callers get back.
            ReadOnlySpan<Color> colors =
            [
                Color.FromArgb(255, 0, 0, 76),
                Color.FromArgb(255, 0, 0, 82),
                Color.FromArgb(255, 0, 0, 88),
                Color.FromArgb(255, 0, 0, 93),
                Color.FromArgb(255, 0, 0, 99),
                Color.FromArgb(255, 0, 0, 105),
                Color.FromArgb(255, 0, 0, 110),
                Color.FromArgb(255, 0, 0, 116),
                Color.FromArgb(255, 0, 0, 121),
                Color.FromArgb(255, 0, 0, 127),
                Color.FromArgb(255, 0, 0, 133),
                Color.FromArgb(255, 0, 0, 138),
                Color.FromArgb(255, 0, 0, 144),
                Color.FromArgb(255, 0, 0, 150),
                Color.FromArgb(255, 0, 0, 155),
                Color.FromArgb(255, 0, 0, 161),
                Color.FromArgb(255, 0, 0, 166),
                Color.FromArgb(255, 0, 0, 172),
                Color.FromArgb(255, 0, 0, 178),
                Color.FromArgb(255, 0, 0, 183),
                Color.FromArgb(255, 0, 0, 189),
                Color.FromArgb(255, 0, 0, 195),
                Color.FromArgb(255, 0, 0, 200),
                Color.FromArgb(255, 0, 0, 206),
                Color.FromArgb(255, 0, 0, 211),
                Color.FromArgb(255, 0, 0, 217),
                Color.FromArgb(255, 0, 0, 223),
                Color.FromArgb(255, 0, 0, 228),
                Color.FromArgb(255, 0, 0, 234),
                Color.FromArgb(255, 0, 0, 240),
                Color.FromArgb(255, 0, 0, 245),
                Color.FromArgb(255, 0, 0, 251),
                Color.FromArgb(255, 2, 2, 255),
                Color.FromArgb(255, 10, 10, 255),
                Color.FromArgb(255, 18, 18, 255),
                Color.FromArgb(255, 26, 26, 255),
                Color.FromArgb(255, 34, 34, 255),
                Color.FromArgb(255, 42, 42, 255),
                Color.FromArgb(255, 50, 50, 255),
                Color.FromArgb(255, 58, 58, 255),
                Color.FromArgb(255, 66, 66, 255),
                Color.FromArgb(255, 74, 74, 255),
                Color.FromArgb(255, 82, 82, 255),
                Color.FromArgb(255, 90, 90, 255),
                Color.FromArgb(255, 98, 98, 255),
                Color.FromArgb(255, 106, 106, 255),
                Color.FromArgb(255, 114, 114, 255),
                Color.FromArgb(255, 122, 122, 255),
                Color.FromArgb(255, 131, 131, 255),
                Color.FromArgb(255, 139, 139, 255),
                Color.FromArgb(255, 147, 147, 255),
                Color.FromArgb(255, 155, 155, 255),
                Color.FromArgb(255, 163, 163, 255),
                Color.FromArgb(255, 171, 171, 255),
                Color.FromArgb(255, 179, 179, 255),
                Color.FromArgb(255, 187, 187, 255),
                Color.FromArgb(255, 195, 195, 255),
                Color.FromArgb(255, 203, 203, 255),
                Color.FromArgb(255, 211, 211, 255),
                Color.FromArgb(255, 219, 219, 255),
                Color.FromArgb(255, 227, 227, 255),
                Color.FromArgb(255, 235, 235, 255),
                Color.FromArgb(255, 243, 243, 255),
                Color.FromArgb(255, 251, 251, 255),
                Color.FromArgb(255, 255, 251, 251),
                Color.FromArgb(255, 255, 243, 243),
                Color.FromArgb(255, 255, 235, 235),
                Color.FromArgb(255, 255, 227, 227),
                Color.FromArgb(255, 255, 219, 219),
                Color.FromArgb(255, 255, 211, 211),
                Color.FromArgb(255, 255, 203, 203),
                Color.FromArgb(255, 255, 195, 195),
                Color.FromArgb(255, 255, 187, 187),
                Color.FromArgb(255, 255, 179, 179),
                Color.FromArgb(255, 255, 171, 171),
                Color.FromArgb(255, 255, 163, 163),
                Color.FromArgb(255, 255, 155, 155),
                Color.FromArgb(255, 255, 147, 147),
                Color.FromArgb(255, 255, 139, 139),
                Color.FromArgb(255, 255, 131, 131),
                Color.FromArgb(255, 255, 122, 122),
                Color.FromArgb(255, 255, 114, 114),
                Color.FromArgb(255, 255, 106, 106),
                Color.FromArgb(255, 255, 98, 98),
                Color.FromArgb(255, 255, 90, 90),
                Color.FromArgb(255, 255, 82, 82),
                Color.FromArgb(255, 255, 74, 74),
                Color.FromArgb(255, 255, 66, 66),
                Color.FromArgb(255, 255, 58, 58),
                Color.FromArgb(255, 255, 50, 50),
                Color.FromArgb(255, 255, 42, 42),
                Color.FromArgb(255, 255, 34, 34),
                Color.FromArgb(255, 255, 26, 26),
                Color.FromArgb(255, 255, 18, 18),
                Color.FromArgb(255, 255, 10, 10),
                Color.FromArgb(255, 255, 2, 2),
                Color.FromArgb(255, 252, 0, 0),
                Color.FromArgb(255, 248, 0, 0),
                Color.FromArgb(255, 244, 0, 0),
                Color.FromArgb(255, 240, 0, 0),
                Color.FromArgb(255, 236, 0, 0),
                Color.FromArgb(255, 232, 0, 0),
                Color.FromArgb(255, 228, 0, 0),
                Color.FromArgb(255, 224, 0, 0),
                Color.FromArgb(255, 220, 0, 0),
                Color.FromArgb(255, 216, 0, 0),
                Color.FromArgb(255, 212, 0, 0),
                Color.FromArgb(255, 208, 0, 0),
                Color.FromArgb(255, 204, 0, 0),
                Color.FromArgb(255, 200, 0, 0),
                Color.FromArgb(255, 196, 0, 0),
                Color.FromArgb(255, 192, 0, 0),
                Color.FromArgb(255, 188, 0, 0),
                Color.FromArgb(255, 184, 0, 0),
                Color.FromArgb(255, 180, 0, 0),
                Color.FromArgb(255, 176, 0, 0),
                Color.FromArgb(255, 172, 0, 0),
                Color.FromArgb(255, 168, 0, 0),
                Color.FromArgb(255, 164, 0, 0),
                Color.FromArgb(255, 160, 0, 0),
                Color.FromArgb(255, 156, 0, 0),
                Color.FromArgb(255, 152, 0, 0),
                Color.FromArgb(255, 148, 0, 0),
                Color.FromArgb(255, 144, 0, 0),
                Color.FromArgb(255, 140, 0, 0),
                Color.FromArgb(255, 136, 0, 0),
                Color.FromArgb(255, 132, 0, 0),
                Color.FromArgb(255, 128, 0, 0)
            ];

            // The span is only a temporary source here: its elements are copied into the returned
            // list, so nothing tied to the span outlives the getter. The list cannot be mutated,
            // which keeps one caller from changing the colors another caller sees.
            return ImmutableList.Create(colors);
        }
    }
}
