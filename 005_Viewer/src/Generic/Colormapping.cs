/*
 * Turns a value's position within a range into a colour from one of several fixed 128-entry
 * colormap tables, each read at indices 0 to 127. GetNearestColormapColor clamps a fraction to one
 * table index and returns that single colour. GetGradientFromColormap turns a whole table into WPF
 * gradient stops spread evenly from 0 to 1.
 */
using System;
using System.Collections.Immutable;
using System.Collections.ObjectModel;
using System.Runtime.InteropServices;
using System.Windows;
using System.Windows.Controls;
using System.Windows.Media;

namespace Viewer.Generic;

internal static partial class Colormapping
{
    internal static Color GetNearestColormapColor(float fractionOfRange, ParametricDataDotNetStandard.Model.SeriesModel.Colormaps colormap)
    {
        // NaN, zero, negatives and negative infinity skip both branches and keep index 0, the
        // first colour.
        var fractionAsInt = 0;
        if (fractionOfRange >= 1f || float.IsPositiveInfinity(fractionOfRange))
        {
            // Fractions at or above 1 are clamped to the last table index.
            fractionAsInt = 127;
        }
        else if (fractionOfRange > 0f && !float.IsNaN(fractionOfRange))
        {
            // Fractions strictly between 0 and 1 fall into one of 128 equal bins. For example, 0.5
            // gives floor(64.0) = 64, and 0.999 gives floor(127.87) = 127, so the index never
            // exceeds 127.
            fractionAsInt = (int)Math.Floor(fractionOfRange * 128);
        }

        // The same clamped index reads whichever table the enum selects. Any enum value without a
        // case here throws NotImplementedException.
        return colormap switch
        {
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Viridis => Viridis[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Turbo => Turbo[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Plasma => Plasma[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Greys => Greys[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Spring => Spring[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Summer => Summer[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Autumn => Autumn[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Winter => Winter[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Cool => Cool[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Hot => Hot[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Coolwarm => Coolwarm[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Seismic => Seismic[fractionAsInt],
            ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.HSV => HSV[fractionAsInt],
            _ => throw new NotImplementedException()
        };
    }

    /// <summary>
    /// Returns one GradientStop per table entry, 128 in total, in table order.
    /// </summary>
    internal static ObservableCollection<GradientStop> GetGradientFromColormap(ParametricDataDotNetStandard.Model.SeriesModel.Colormaps colormap)
    {
        var output = new ObservableCollection<GradientStop>();
        for (var i = 0; i <= 127; i++)
        {
            var c = colormap switch
            {
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Viridis => Viridis[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Turbo => Turbo[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Plasma => Plasma[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Greys => Greys[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Spring => Spring[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Summer => Summer[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Autumn => Autumn[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Winter => Winter[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Cool => Cool[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Hot => Hot[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Coolwarm => Coolwarm[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.Seismic => Seismic[i],
                ParametricDataDotNetStandard.Model.SeriesModel.Colormaps.HSV => HSV[i],
                _ => throw new NotImplementedException()
            };
            // Each offset is i / 127, which puts entry 0 at offset 0 and entry 127 at offset 1.
            // For example, i = 64 gives an offset of about 0.504.
            output.Add(new GradientStop(c, (double)(i / 127.0f)));
        }
        // Each call builds and returns a new collection.
        return output;
    }
}
