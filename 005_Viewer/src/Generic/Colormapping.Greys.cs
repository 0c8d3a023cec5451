/*
 * Supplies a fixed 128-entry greyscale colour ramp for mapping values to colours, running from
 * white at index 0 to black at index 127. Each entry is fully opaque (alpha 255) and has equal
 * red, green and blue channels, so every colour is a neutral grey. The channel value never
 * increases from one entry to the next, so a caller that maps a low value to a low index gets a
 * light shade and a high value gets a dark one. The list is exposed as an immutable list, so
 * callers can index it but cannot reorder or replace the shades.
 */
using System.Collections.Generic;
using System.Collections.Immutable;
using System.Windows.Media;

namespace Viewer.Generic;

internal static partial class Colormapping
{
    /// <summary>
    /// Index i gives the i-th shade of the ramp. Valid indices are 0 to 127: for example, index 0
    /// is 255,255,255 (white), index 74 is 127,127,127 (mid-grey) and index 127 is 0,0,0 (black). A
    /// caller scaling a value into this range must clamp to 127, since ImmutableList throws
    /// ArgumentOutOfRangeException for an index outside 0 to Count-1. Callers should use Count
    /// rather than a hard-coded 128 if the ramp might change.
    /// </summary>
    internal static IImmutableList<Color> Greys {
        // Every read runs this body again, building a new List and then a new ImmutableList. Two
        // reads therefore return distinct instances with equal contents. Code that reads the
        // property once per pixel or value pays this allocation each time, so it can hold one
        // result in a local and reuse it.
        get {
            // The steps between neighbouring shades are uneven. Near white they are mostly 1 (255,
            // 254, 253 …), and 246 appears twice, at indices 9 and 10, so those two indices give
            // the same colour. Toward the middle they grow to 2 or 3 (186, 183, 181, 178 …), and
            // the darkest part drops by about 2 to 3 per entry down to 0. A value mapped linearly
            // onto the indices therefore does not get linearly spaced grey levels. Editing, adding
            // or removing a row changes which shade every later index yields.
            return new List<Color>
            {
                Color.FromArgb(255, 255, 255, 255),
                Color.FromArgb(255, 254, 254, 254),
                Color.FromArgb(255, 253, 253, 253),
                Color.FromArgb(255, 252, 252, 252),
                Color.FromArgb(255, 251, 251, 251),
                Color.FromArgb(255, 250, 250, 250),
                Color.FromArgb(255, 249, 249, 249),
                Color.FromArgb(255, 248, 248, 248),
                Color.FromArgb(255, 247, 247, 247),
                Color.FromArgb(255, 246, 246, 246),
                Color.FromArgb(255, 246, 246, 246),
                Color.FromArgb(255, 245, 245, 245),
                Color.FromArgb(255, 244, 244, 244),
                Color.FromArgb(255, 243, 243, 243),
                Color.FromArgb(255, 242, 242, 242),
                Color.FromArgb(255, 241, 241, 241),
                Color.FromArgb(255, 240, 240, 240),
                Color.FromArgb(255, 238, 238, 238),
                Color.FromArgb(255, 237, 237, 237),
                Color.FromArgb(255, 235, 235, 235),
                Color.FromArgb(255, 234, 234, 234),
                Color.FromArgb(255, 233, 233, 233),
                Color.FromArgb(255, 231, 231, 231),
                Color.FromArgb(255, 230, 230, 230),
                Color.FromArgb(255, 228, 228, 228),
                Color.FromArgb(255, 227, 227, 227),
                Color.FromArgb(255, 225, 225, 225),
                Color.FromArgb(255, 224, 224, 224),
                Color.FromArgb(255, 222, 222, 222),
                Color.FromArgb(255, 221, 221, 221),
                Color.FromArgb(255, 220, 220, 220),
                Color.FromArgb(255, 218, 218, 218),
                Color.FromArgb(255, 217, 217, 217),
                Color.FromArgb(255, 215, 215, 215),
                Color.FromArgb(255, 213, 213, 213),
                Color.FromArgb(255, 211, 211, 211),
                Color.FromArgb(255, 210, 210, 210),
                Color.FromArgb(255, 208, 208, 208),
                Color.FromArgb(255, 206, 206, 206),
                Color.FromArgb(255, 204, 204, 204),
                Color.FromArgb(255, 202, 202, 202),
                Color.FromArgb(255, 201, 201, 201),
                Color.FromArgb(255, 199, 199, 199),
                Color.FromArgb(255, 197, 197, 197),
                Color.FromArgb(255, 195, 195, 195),
                Color.FromArgb(255, 194, 194, 194),
                Color.FromArgb(255, 192, 192, 192),
                Color.FromArgb(255, 190, 190, 190),
                Color.FromArgb(255, 188, 188, 188),
                Color.FromArgb(255, 186, 186, 186),
                Color.FromArgb(255, 183, 183, 183),
                Color.FromArgb(255, 181, 181, 181),
                Color.FromArgb(255, 178, 178, 178),
                Color.FromArgb(255, 176, 176, 176),
                Color.FromArgb(255, 173, 173, 173),
                Color.FromArgb(255, 171, 171, 171),
                Color.FromArgb(255, 168, 168, 168),
                Color.FromArgb(255, 166, 166, 166),
                Color.FromArgb(255, 164, 164, 164),
                Color.FromArgb(255, 161, 161, 161),
                Color.FromArgb(255, 159, 159, 159),
                Color.FromArgb(255, 156, 156, 156),
                Color.FromArgb(255, 154, 154, 154),
                Color.FromArgb(255, 151, 151, 151),
                Color.FromArgb(255, 149, 149, 149),
                Color.FromArgb(255, 147, 147, 147),
                Color.FromArgb(255, 144, 144, 144),
                Color.FromArgb(255, 142, 142, 142),
                Color.FromArgb(255, 140, 140, 140),
                Color.FromArgb(255, 138, 138, 138),
                Color.FromArgb(255, 136, 136, 136),
                Color.FromArgb(255, 133, 133, 133),
                Color.FromArgb(255, 131, 131, 131),
                Color.FromArgb(255, 129, 129, 129),
                Color.FromArgb(255, 127, 127, 127),
                Color.FromArgb(255, 125, 125, 125),
                Color.FromArgb(255, 122, 122, 122),
                Color.FromArgb(255, 120, 120, 120),
                Color.FromArgb(255, 118, 118, 118),
                Color.FromArgb(255, 116, 116, 116),
                Color.FromArgb(255, 114, 114, 114),
                Color.FromArgb(255, 112, 112, 112),
                Color.FromArgb(255, 110, 110, 110),
                Color.FromArgb(255, 107, 107, 107),
                Color.FromArgb(255, 105, 105, 105),
                Color.FromArgb(255, 103, 103, 103),
                Color.FromArgb(255, 101, 101, 101),
                Color.FromArgb(255, 99, 99, 99),
                Color.FromArgb(255, 97, 97, 97),
                Color.FromArgb(255, 95, 95, 95),
                Color.FromArgb(255, 93, 93, 93),
                Color.FromArgb(255, 91, 91, 91),
                Color.FromArgb(255, 89, 89, 89),
                Color.FromArgb(255, 87, 87, 87),
                Color.FromArgb(255, 85, 85, 85),
                Color.FromArgb(255, 83, 83, 83),
                Color.FromArgb(255, 80, 80, 80),
                Color.FromArgb(255, 77, 77, 77),
                Color.FromArgb(255, 74, 74, 74),
                Color.FromArgb(255, 71, 71, 71),
                Color.FromArgb(255, 69, 69, 69),
                Color.FromArgb(255, 66, 66, 66),
                Color.FromArgb(255, 63, 63, 63),
                Color.FromArgb(255, 60, 60, 60),
                Color.FromArgb(255, 57, 57, 57),
                Color.FromArgb(255, 54, 54, 54),
                Color.FromArgb(255, 52, 52, 52),
                Color.FromArgb(255, 49, 49, 49),
                Color.FromArgb(255, 46, 46, 46),
                Color.FromArgb(255, 43, 43, 43),
                Color.FromArgb(255, 40, 40, 40),
                Color.FromArgb(255, 37, 37, 37),
                Color.FromArgb(255, 35, 35, 35),
                Color.FromArgb(255, 33, 33, 33),
                Color.FromArgb(255, 30, 30, 30),
                Color.FromArgb(255, 28, 28, 28),
                Color.FromArgb(255, 26, 26, 26),
                Color.FromArgb(255, 23, 23, 23),
                Color.FromArgb(255, 21, 21, 21),
                Color.FromArgb(255, 19, 19, 19),
                Color.FromArgb(255, 16, 16, 16),
                Color.FromArgb(255, 14, 14, 14),
                Color.FromArgb(255, 12, 12, 12),
                Color.FromArgb(255, 9, 9, 9),
                Color.FromArgb(255, 7, 7, 7),
                Color.FromArgb(255, 5, 5, 5),
                Color.FromArgb(255, 2, 2, 2),
                Color.FromArgb(255, 0, 0, 0),
            }.ToImmutableList();
        }
    }
}
