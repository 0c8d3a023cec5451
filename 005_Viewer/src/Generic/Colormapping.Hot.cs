/*
 * Supplies a fixed 128-entry colour table that runs from near-black through red and yellow up to
 * white. It has no inputs or shared state. Each read of the Hot property builds a new array of
 * opaque WPF colours and wraps it in an immutable list. The caller picks an entry by index, so
 * index 0 is the darkest colour and index 127 the brightest.
 */
using System.Collections.Immutable;
using System.Windows.Media;

namespace Viewer.Generic;

internal static partial class Colormapping
{
    /// <summary>
    /// Returns 128 colours, indexed 0 to 127. Callers that map a scalar onto this table must clamp
    /// the index to that range, because the list has no entries outside it. Alpha is 255 in every
    /// entry, so every colour is fully opaque.
    /// </summary>
    internal static IImmutableList<Color> Hot
    {
        // There is no caching: each access allocates a new array and a new immutable list. Two
        // reads return equal contents but separate list instances, so code that reads it in a
        // tight loop pays that allocation each time.
        get
        {
            // The entries form three ramps, each holding one channel still while the next one
            // climbs. Indices 0–46 raise red from 11 to 253 in steps of about 5, with green and
            // blue at 0. Indices 47–94 hold red at 255 and raise green from 3 to 251. Indices
            // 95–127 hold red and green at 255 and raise blue from 2 to 255 in steps of about 8.
            // For example, index 46 is (253,0,0), index 47 is (255,3,0), index 94 is (255,251,0),
            // index 95 is (255,255,2) and index 127 is pure white. Brightness therefore never
            // drops from one index to the next, and the blue ramp is shorter and steeper than the
            // other two.
            var colors = new Color[]
            {
                Color.FromArgb(255, 11, 0, 0),
                Color.FromArgb(255, 16, 0, 0),
                Color.FromArgb(255, 21, 0, 0),
                Color.FromArgb(255, 26, 0, 0),
                Color.FromArgb(255, 32, 0, 0),
                Color.FromArgb(255, 37, 0, 0),
                Color.FromArgb(255, 42, 0, 0),
                Color.FromArgb(255, 48, 0, 0),
                Color.FromArgb(255, 53, 0, 0),
                Color.FromArgb(255, 58, 0, 0),
                Color.FromArgb(255, 63, 0, 0),
                Color.FromArgb(255, 69, 0, 0),
                Color.FromArgb(255, 74, 0, 0),
                Color.FromArgb(255, 79, 0, 0),
                Color.FromArgb(255, 84, 0, 0),
                Color.FromArgb(255, 90, 0, 0),
                Color.FromArgb(255, 95, 0, 0),
                Color.FromArgb(255, 100, 0, 0),
                Color.FromArgb(255, 105, 0, 0),
                Color.FromArgb(255, 111, 0, 0),
                Color.FromArgb(255, 116, 0, 0),
                Color.FromArgb(255, 121, 0, 0),
                Color.FromArgb(255, 127, 0, 0),
                Color.FromArgb(255, 132, 0, 0),
                Color.FromArgb(255, 137, 0, 0),
                Color.FromArgb(255, 142, 0, 0),
                Color.FromArgb(255, 148, 0, 0),
                Color.FromArgb(255, 153, 0, 0),
                Color.FromArgb(255, 158, 0, 0),
                Color.FromArgb(255, 163, 0, 0),
                Color.FromArgb(255, 169, 0, 0),
                Color.FromArgb(255, 174, 0, 0),
                Color.FromArgb(255, 179, 0, 0),
                Color.FromArgb(255, 185, 0, 0),
                Color.FromArgb(255, 190, 0, 0),
                Color.FromArgb(255, 195, 0, 0),
                Color.FromArgb(255, 200, 0, 0),
                Color.FromArgb(255, 206, 0, 0),
                Color.FromArgb(255, 211, 0, 0),
                Color.FromArgb(255, 216, 0, 0),
                Color.FromArgb(255, 221, 0, 0),
                Color.FromArgb(255, 227, 0, 0),
                Color.FromArgb(255, 232, 0, 0),
                Color.FromArgb(255, 237, 0, 0),
                Color.FromArgb(255, 243, 0, 0),
                Color.FromArgb(255, 248, 0, 0),
                Color.FromArgb(255, 253, 0, 0),
                Color.FromArgb(255, 255, 3, 0),
                Color.FromArgb(255, 255, 9, 0),
                Color.FromArgb(255, 255, 14, 0),
                Color.FromArgb(255, 255, 19, 0),
                Color.FromArgb(255, 255, 24, 0),
                Color.FromArgb(255, 255, 30, 0),
                Color.FromArgb(255, 255, 35, 0),
                Color.FromArgb(255, 255, 40, 0),
                Color.FromArgb(255, 255, 46, 0),
                Color.FromArgb(255, 255, 51, 0),
                Color.FromArgb(255, 255, 56, 0),
                Color.FromArgb(255, 255, 61, 0),
                Color.FromArgb(255, 255, 67, 0),
                Color.FromArgb(255, 255, 72, 0),
                Color.FromArgb(255, 255, 77, 0),
                Color.FromArgb(255, 255, 82, 0),
                Color.FromArgb(255, 255, 88, 0),
                Color.FromArgb(255, 255, 93, 0),
                Color.FromArgb(255, 255, 98, 0),
                Color.FromArgb(255, 255, 103, 0),
                Color.FromArgb(255, 255, 109, 0),
                Color.FromArgb(255, 255, 114, 0),
                Color.FromArgb(255, 255, 119, 0),
                Color.FromArgb(255, 255, 125, 0),
                Color.FromArgb(255, 255, 130, 0),
                Color.FromArgb(255, 255, 135, 0),
                Color.FromArgb(255, 255, 140, 0),
                Color.FromArgb(255, 255, 146, 0),
                Color.FromArgb(255, 255, 151, 0),
                Color.FromArgb(255, 255, 156, 0),
                Color.FromArgb(255, 255, 161, 0),
                Color.FromArgb(255, 255, 167, 0),
                Color.FromArgb(255, 255, 172, 0),
                Color.FromArgb(255, 255, 177, 0),
                Color.FromArgb(255, 255, 183, 0),
                Color.FromArgb(255, 255, 188, 0),
                Color.FromArgb(255, 255, 193, 0),
                Color.FromArgb(255, 255, 198, 0),
                Color.FromArgb(255, 255, 204, 0),
                Color.FromArgb(255, 255, 209, 0),
                Color.FromArgb(255, 255, 214, 0),
                Color.FromArgb(255, 255, 219, 0),
                Color.FromArgb(255, 255, 225, 0),
                Color.FromArgb(255, 255, 230, 0),
                Color.FromArgb(255, 255, 235, 0),
                Color.FromArgb(255, 255, 241, 0),
                Color.FromArgb(255, 255, 246, 0),
                Color.FromArgb(255, 255, 251, 0),
                Color.FromArgb(255, 255, 255, 2),
                Color.FromArgb(255, 255, 255, 10),
                Color.FromArgb(255, 255, 255, 18),
                Color.FromArgb(255, 255, 255, 26),
                Color.FromArgb(255, 255, 255, 34),
                Color.FromArgb(255, 255, 255, 42),
                Color.FromArgb(255, 255, 255, 49),
                Color.FromArgb(255, 255, 255, 57),
                Color.FromArgb(255, 255, 255, 65),
                Color.FromArgb(255, 255, 255, 73),
                Color.FromArgb(255, 255, 255, 81),
                Color.FromArgb(255, 255, 255, 89),
                Color.FromArgb(255, 255, 255, 97),
                Color.FromArgb(255, 255, 255, 105),
                Color.FromArgb(255, 255, 255, 113),
                Color.FromArgb(255, 255, 255, 121),
                Color.FromArgb(255, 255, 255, 129),
                Color.FromArgb(255, 255, 255, 136),
                Color.FromArgb(255, 255, 255, 144),
                Color.FromArgb(255, 255, 255, 152),
                Color.FromArgb(255, 255, 255, 160),
                Color.FromArgb(255, 255, 255, 168),
                Color.FromArgb(255, 255, 255, 176),
                Color.FromArgb(255, 255, 255, 184),
                Color.FromArgb(255, 255, 255, 192),
                Color.FromArgb(255, 255, 255, 200),
                Color.FromArgb(255, 255, 255, 208),
                Color.FromArgb(255, 255, 255, 215),
                Color.FromArgb(255, 255, 255, 223),
                Color.FromArgb(255, 255, 255, 231),
                Color.FromArgb(255, 255, 255, 239),
                Color.FromArgb(255, 255, 255, 247),
                Color.FromArgb(255, 255, 255, 255)
            };

            // Wrapping the array in an immutable list means a caller cannot change the table's
            // contents through the returned object. Methods such as Add or SetItem return a new
            // list and leave this one unchanged.
            return ImmutableList.Create(colors);
        }
    }
}
