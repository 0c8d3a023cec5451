/*
 * Holds the bindable state of a section plane. Position, visibility and colour raise
 * PropertyChanged only when the new value differs, with Position compared as exact floats, while
 * the normal is fixed at construction.
 */
using System.Windows.Media;

namespace Viewer.Generic.SciChartWrapper;

internal class SciChartSectionPlaneViewModel(PlaneNormal planeNormal, float position, bool visible, Color color) : ViewModelBase
{
	private float _position = position;
	private bool _visible = visible;
	private Color _color = color;

	public float Position
	{
		get => _position;
		set
		{
			if (_position != value)
			{
				_position = value;
				RaisePropertyChanged("Position");
			}
		}
	}

	public PlaneNormal PlaneNormal { get; } = planeNormal;

	public bool Visible
	{
		get => _visible;
		set
		{
			if (_visible != value)
			{
				_visible = value;
				RaisePropertyChanged("Visible");
			}
		}
	}

	public Color Color
	{
		get => _color;
		set
		{
			if (_color != value)
			{
				_color = value;
				RaisePropertyChanged("Color");
			}
		}
	}
}
