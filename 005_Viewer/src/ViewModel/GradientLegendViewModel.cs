/*
 * Supplies a vertical colour-scale legend for a series. It builds a gradient brush from the
 * selected colormap, five evenly spaced value labels between the minimum and maximum, and a colour
 * for each label from the same colormap. Label values and brushes are computed anew on each read,
 * so the setters of Colormap, MinimumValue and MaximumValue also raise change notifications for
 * them.
 */
using Math = System.Math;
using ParametricDataDotNetStandard.Model;
using System.Collections.Generic;
using System.Windows.Media;
using System.Windows;
using Viewer.Generic;

namespace Viewer.ViewModel
{
    internal class GradientLegendViewModel : ViewModelBase
    {
        /// <summary>
        /// The labels include both ends, so the range is split into NumberOfLabels - 1 steps.
        /// </summary>
        private const int NumberOfLabels = 5;

        // Backing fields
        private string _seriesTitle;
        private string _dataSourceName;
        private SeriesModel.Colormaps _colorMap;
        private float _maximumValue;
        private float _minimumValue;

        /// <summary>
        /// Starts with sample values; the data source name is left unset.
        /// </summary>
        public GradientLegendViewModel()
        {
            _seriesTitle = "Test Series Title";
            _colorMap = SeriesModel.Colormaps.Viridis;
            _minimumValue = 0f;
            _maximumValue = 97f;
        }

        /// <summary>
        /// An absolute difference, so it is never negative, and it is 0 when both bounds are equal.
        /// </summary>
        public float Range
        {
            get { return Math.Abs(_maximumValue - _minimumValue); }
        }

        /// <summary>
        /// Example with the constructor values 0 and 97: the step is 97 / 4 = 24.25, which gives 0,
        /// 24.25, 48.5, 72.75 and 97.
        /// </summary>
        public List<float> LabelValues
        {
            get
            {
                List<float> res = new List<float>();
                float incr = Range / (NumberOfLabels-1);
                for(int i = 0; i < NumberOfLabels; i++)
                {
                    res.Add(i * incr + _minimumValue);
                }
                return res;
            }
        }

        /// <summary>
        /// Each label value is normalised by (value - minimum) / Range, so the five labels map to
        /// 0, 0.25, 0.5, 0.75 and 1 along the colormap. When both bounds are equal, Range is 0 and
        /// each fraction is the float 0/0, which is NaN.
        /// </summary>
        public List<SolidColorBrush> LabelBrushes
        {
            get
            {
                List<SolidColorBrush> res = new List<SolidColorBrush>();
                foreach (float value in LabelValues)
                {
                    res.Add(new SolidColorBrush(Colormapping.GetNearestColormapColor((value - _minimumValue) / Range, Colormap)));
                }
                return res;
            }
        }

        // Properties
        public string SeriesTitle
        {
            // The prefix is added only on read; the setter compares and stores the bare title.
            get { return "Series: " + _seriesTitle; }
            set
            {
                if (_seriesTitle != value)
                {
                    _seriesTitle = value;
                    RaisePropertyChanged(nameof(SeriesTitle));
                }
            }
        }

        public string DataSourceName
        {
            get { return "Data: " + _dataSourceName; }
            set
            {
                if (_dataSourceName != value)
                {
                    _dataSourceName = value;
                    RaisePropertyChanged(nameof(DataSourceName));
                }
            }
        }

        public SeriesModel.Colormaps Colormap
        {
            get { return _colorMap; }
            set
            {
                if (_colorMap != value)
                {
                    _colorMap = value;
                    RaisePropertyChanged(nameof(Colormap));
                    // GradientBrush and LabelBrushes depend on the colormap, so bindings are told
                    // to re-read them.
                    RaisePropertyChanged(nameof(GradientBrush));
                    RaisePropertyChanged(nameof(LabelValues));
                    RaisePropertyChanged(nameof(LabelBrushes));
                }
            }
        }

        /// <summary>
        /// In relative coordinates the start point (0,1) and end point (0,0) run the gradient from
        /// bottom to top, so the colormap's first stop sits at the bottom.
        /// </summary>
        public LinearGradientBrush GradientBrush
        {
            get
            {
                LinearGradientBrush gradientBrush = new LinearGradientBrush(
                    new GradientStopCollection(Colormapping.GetGradientFromColormap(Colormap)),
                    new Point(0, 1), new Point(0, 0));

                return gradientBrush;
            }
        }

        public float MaximumValue
        {
            get { return _maximumValue; }
            set
            {
                if (_maximumValue != value)
                {
                    _maximumValue = value;
                    RaisePropertyChanged(nameof(MaximumValue));
                    RaisePropertyChanged(nameof(LabelValues));
                    RaisePropertyChanged(nameof(LabelBrushes));
                }
            }
        }

        public float MinimumValue
        {
            get { return _minimumValue; }
            set
            {
                if (_minimumValue != value)
                {
                    _minimumValue = value;
                    RaisePropertyChanged(nameof(MinimumValue));
                    RaisePropertyChanged(nameof(LabelValues));
                    RaisePropertyChanged(nameof(LabelBrushes));
                }
            }
        }
    }
}
