/*
 * Supplies a fixed color ramp as an immutable list of 128 fully opaque colors. Its only member is
 * a property getter that builds the list from literal red, green and blue values on every read, so
 * no state is kept between reads. Stepping from index 0 to 127 sweeps around the color wheel: red,
 * then yellow, green, cyan, blue, magenta and back toward red. Between corners it changes mostly
 * one channel at a time, by roughly 11 or 12 per step, so neighbouring entries stay close in
 * color.
 */
using System.Collections.Immutable;
using System.Windows.Media;

namespace Viewer.Generic
{
    internal static partial class Colormapping
    {
        /// <summary>
        /// Valid indexes run from 0 to 127, so a caller turning a scalar into a color has to map it
        /// into that range itself. For example, 0.5 on a 0 to 1 scale times 127 is 63.5. Truncating
        /// gives index 63, which is (0,255,237). Rounding gives index 64, which is (0,255,249).
        /// Reading index 128 or -1 from an ImmutableList throws ArgumentOutOfRangeException, so
        /// values outside the scale need clamping before the lookup.
        /// </summary>
        internal static IImmutableList<Color> HSV
        {
            // Each read allocates a fresh array of 128 colors and then copies it into a new
            // immutable list. Repeated reads inside a per-pixel loop therefore repeat that work
            // every time, and holding the result in a local before indexing avoids it. Two reads
            // return lists with equal contents but different instances, so a reference-equality
            // check between them is false. Because the list is immutable, one caller cannot change
            // what another caller sees.
            get
            {
                // Each entry is Color.FromArgb(alpha, red, green, blue) with alpha 255, so every
                // color is opaque. Anchor points by index are: 0 is (255,0,0), 43 is (5,255,5), 65
                // is (0,249,255), 86 is (5,5,255), 107 is (248,0,254) and 127 is (255,0,24). Apart
                // from index 0, no entry is an exact pure primary or secondary color; near each
                // corner the channels meet just below 255 or just above 0. The last entry sits one
                // step short of the first, so wrapping from 127 to 0 continues the ramp. Inserting
                // or removing an entry shifts every index after it.
                return new Color[] 
                {
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)12,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)24,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)36,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)47,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)59,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)71,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)83,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)95,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)107,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)119,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)130,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)142,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)154,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)166,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)178,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)190,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)202,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)213,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)225,(byte)0),
                    Color.FromArgb((byte)255,(byte)255,(byte)237,(byte)0),
                    Color.FromArgb((byte)255,(byte)252,(byte)246,(byte)0),
                    Color.FromArgb((byte)255,(byte)248,(byte)254,(byte)0),
                    Color.FromArgb((byte)255,(byte)237,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)225,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)214,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)202,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)190,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)178,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)166,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)154,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)142,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)131,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)119,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)107,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)95,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)83,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)71,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)59,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)47,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)36,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)24,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)12,(byte)255,(byte)0),
                    Color.FromArgb((byte)255,(byte)5,(byte)255,(byte)5),
                    Color.FromArgb((byte)255,(byte)1,(byte)255,(byte)13),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)24),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)36),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)47),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)59),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)71),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)83),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)95),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)107),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)119),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)130),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)142),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)154),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)166),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)178),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)190),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)202),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)213),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)225),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)237),
                    Color.FromArgb((byte)255,(byte)0,(byte)255,(byte)249),
                    Color.FromArgb((byte)255,(byte)0,(byte)249,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)237,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)225,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)214,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)202,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)190,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)178,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)166,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)154,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)142,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)131,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)119,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)107,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)95,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)83,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)71,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)59,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)48,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)36,(byte)255),
                    Color.FromArgb((byte)255,(byte)0,(byte)24,(byte)255),
                    Color.FromArgb((byte)255,(byte)1,(byte)13,(byte)255),
                    Color.FromArgb((byte)255,(byte)5,(byte)5,(byte)255),
                    Color.FromArgb((byte)255,(byte)12,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)24,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)35,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)47,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)59,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)71,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)83,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)95,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)107,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)118,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)130,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)142,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)154,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)166,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)178,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)190,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)201,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)213,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)225,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)237,(byte)0,(byte)255),
                    Color.FromArgb((byte)255,(byte)248,(byte)0,(byte)254),
                    Color.FromArgb((byte)255,(byte)252,(byte)0,(byte)246),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)237),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)226),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)214),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)202),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)190),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)178),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)166),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)154),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)142),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)131),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)119),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)107),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)95),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)83),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)71),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)59),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)48),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)36),
                    Color.FromArgb((byte)255,(byte)255,(byte)0,(byte)24),
                }.ToImmutableList();
            }
        }
    }
}
