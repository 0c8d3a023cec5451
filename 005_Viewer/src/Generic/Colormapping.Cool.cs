/*
 * Provides a fixed 128-entry color ramp that runs from cyan to magenta, exposed as a read-only
 * list on the shared partial Colormapping class. Every entry is fully opaque with blue held at
 * 255, so only red and green change. Red rises from 0 to 255 while green falls by the same amount.
 * Callers read the ramp through the Cool property and index into it, with no state or call order
 * to manage.
 */
using System.Collections.Immutable;
using System.Windows.Media;

// This file contains helper properties for colormaps.

namespace Viewer.Generic
{
    internal static partial class Colormapping
    {
        /// <summary>
        /// Holds 128 colors, indexed 0 to 127, with index 0 being pure cyan (0, 255, 255) and index
        /// 127 being pure magenta (255, 0, 255). In every entry, green equals 255 minus red, so any
        /// index can be checked by its red value alone. For example, index 10 is (20, 235, 255).
        /// </summary>
        internal static IImmutableList<Color> Cool
        {
            // A getter body runs on every read, so each access evaluates the collection expression
            // again rather than handing back one stored instance. A caller that reads the ramp
            // repeatedly, for instance once per pixel, should keep the list in a local variable.
            get
            {
                // Red steps up by 2 per entry from 0 to 126 across the first 64 entries, then
                // jumps by 3 to 129 at index 64, then steps by 2 again to 255. That single jump of
                // 3 is what lets 128 entries span the full 0 to 255 range. The midpoint entries
                // are therefore (126, 129, 255) at index 63 and (129, 126, 255) at index 64. The
                // alpha value of 255 keeps every color fully opaque.
                return [ Color.FromArgb(255, 0, 255, 255), Color.FromArgb(255, 2, 253, 255), Color.FromArgb(255, 4, 251, 255), Color.FromArgb(255, 6, 249, 255), Color.FromArgb(255, 8, 247, 255), Color.FromArgb(255, 10, 245, 255), Color.FromArgb(255, 12, 243, 255), Color.FromArgb(255, 14, 241, 255), Color.FromArgb(255, 16, 239, 255), Color.FromArgb(255, 18, 237, 255), Color.FromArgb(255, 20, 235, 255), Color.FromArgb(255, 22, 233, 255), Color.FromArgb(255, 24, 231, 255), Color.FromArgb(255, 26, 229, 255), Color.FromArgb(255, 28, 227, 255), Color.FromArgb(255, 30, 225, 255), Color.FromArgb(255, 32, 223, 255), Color.FromArgb(255, 34, 221, 255), Color.FromArgb(255, 36, 219, 255), Color.FromArgb(255, 38, 217, 255), Color.FromArgb(255, 40, 215, 255), Color.FromArgb(255, 42, 213, 255), Color.FromArgb(255, 44, 211, 255), Color.FromArgb(255, 46, 209, 255), Color.FromArgb(255, 48, 207, 255), Color.FromArgb(255, 50, 205, 255), Color.FromArgb(255, 52, 203, 255), Color.FromArgb(255, 54, 201, 255), Color.FromArgb(255, 56, 199, 255), Color.FromArgb(255, 58, 197, 255), Color.FromArgb(255, 60, 195, 255), Color.FromArgb(255, 62, 193, 255), Color.FromArgb(255, 64, 191, 255), Color.FromArgb(255, 66, 189, 255), Color.FromArgb(255, 68, 187, 255), Color.FromArgb(255, 70, 185, 255), Color.FromArgb(255, 72, 183, 255), Color.FromArgb(255, 74, 181, 255), Color.FromArgb(255, 76, 179, 255), Color.FromArgb(255, 78, 177, 255), Color.FromArgb(255, 80, 175, 255), Color.FromArgb(255, 82, 173, 255), Color.FromArgb(255, 84, 171, 255), Color.FromArgb(255, 86, 169, 255), Color.FromArgb(255, 88, 167, 255), Color.FromArgb(255, 90, 165, 255), Color.FromArgb(255, 92, 163, 255), Color.FromArgb(255, 94, 161, 255), Color.FromArgb(255, 96, 159, 255), Color.FromArgb(255, 98, 157, 255), Color.FromArgb(255, 100, 155, 255), Color.FromArgb(255, 102, 153, 255), Color.FromArgb(255, 104, 151, 255), Color.FromArgb(255, 106, 149, 255), Color.FromArgb(255, 108, 147, 255), Color.FromArgb(255, 110, 145, 255), Color.FromArgb(255, 112, 143, 255), Color.FromArgb(255, 114, 141, 255), Color.FromArgb(255, 116, 139, 255), Color.FromArgb(255, 118, 137, 255), Color.FromArgb(255, 120, 135, 255), Color.FromArgb(255, 122, 133, 255), Color.FromArgb(255, 124, 131, 255), Color.FromArgb(255, 126, 129, 255), Color.FromArgb(255, 129, 126, 255), Color.FromArgb(255, 131, 124, 255), Color.FromArgb(255, 133, 122, 255), Color.FromArgb(255, 135, 120, 255), Color.FromArgb(255, 137, 118, 255), Color.FromArgb(255, 139, 116, 255), Color.FromArgb(255, 141, 114, 255), Color.FromArgb(255, 143, 112, 255), Color.FromArgb(255, 145, 110, 255), Color.FromArgb(255, 147, 108, 255), Color.FromArgb(255, 149, 106, 255), Color.FromArgb(255, 151, 104, 255), Color.FromArgb(255, 153, 102, 255), Color.FromArgb(255, 155, 100, 255), Color.FromArgb(255, 157, 98, 255), Color.FromArgb(255, 159, 96, 255), Color.FromArgb(255, 161, 94, 255), Color.FromArgb(255, 163, 92, 255), Color.FromArgb(255, 165, 90, 255), Color.FromArgb(255, 167, 88, 255), Color.FromArgb(255, 169, 86, 255), Color.FromArgb(255, 171, 84, 255), Color.FromArgb(255, 173, 82, 255), Color.FromArgb(255, 175, 80, 255), Color.FromArgb(255, 177, 78, 255), Color.FromArgb(255, 179, 76, 255), Color.FromArgb(255, 181, 74, 255), Color.FromArgb(255, 183, 72, 255), Color.FromArgb(255, 185, 70, 255), Color.FromArgb(255, 187, 68, 255), Color.FromArgb(255, 189, 66, 255), Color.FromArgb(255, 191, 64, 255), Color.FromArgb(255, 193, 62, 255), Color.FromArgb(255, 195, 60, 255), Color.FromArgb(255, 197, 58, 255), Color.FromArgb(255, 199, 56, 255), Color.FromArgb(255, 201, 54, 255), Color.FromArgb(255, 203, 52, 255), Color.FromArgb(255, 205, 50, 255), Color.FromArgb(255, 207, 48, 255), Color.FromArgb(255, 209, 46, 255), Color.FromArgb(255, 211, 44, 255), Color.FromArgb(255, 213, 42, 255), Color.FromArgb(255, 215, 40, 255), Color.FromArgb(255, 217, 38, 255), Color.FromArgb(255, 219, 36, 255), Color.FromArgb(255, 221, 34, 255), Color.FromArgb(255, 223, 32, 255), Color.FromArgb(255, 225, 30, 255), Color.FromArgb(255, 227, 28, 255), Color.FromArgb(255, 229, 26, 255), Color.FromArgb(255, 231, 24, 255), Color.FromArgb(255, 233, 22, 255), Color.FromArgb(255, 235, 20, 255), Color.FromArgb(255, 237, 18, 255), Color.FromArgb(255, 239, 16, 255), Color.FromArgb(255, 241, 14, 255), Color.FromArgb(255, 243, 12, 255), Color.FromArgb(255, 245, 10, 255), Color.FromArgb(255, 247, 8, 255), Color.FromArgb(255, 249, 6, 255), Color.FromArgb(255, 251, 4, 255), Color.FromArgb(255, 253, 2, 255), Color.FromArgb(255, 255, 0, 255) ];
            }
        }
    }
}
