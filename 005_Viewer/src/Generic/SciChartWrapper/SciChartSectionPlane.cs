/*
 * Draws a translucent rectangle across a SciChart 3D surface, perpendicular to one axis at a data
 * value and spanning the visible ranges of the other two axes. The plane's own position becomes
 * world coordinates only when UpdatePosition runs, so it must be called again after that axis
 * changes range. The rectangle's edges are recomputed from the axes at every RenderScene.
 * UpdateColor sets the fill, and a hidden plane is drawn fully transparent.
 */
using SciChart.Charting.Visuals.Axes;

using SciChart.Charting3D;
using SciChart.Charting3D.Interop;
using SciChart.Charting3D.Primitives;

using System;
using System.Runtime.CompilerServices;
using System.Windows.Media;

namespace Viewer.Generic.SciChartWrapper;

internal class SciChartSectionPlane : BaseSceneEntity<SCRTSceneEntity>
{
	private readonly SciChart3DSurface _surface;
	private readonly PlaneNormal _planeNormal;

	private float _worldPosition;

	private Color _color;

	private float _worldMinX;
	private float _worldMaxX;
	private float _worldMinY;
	private float _worldMaxY;
	private float _worldMinZ;
	private float _worldMaxZ;

	public SciChartSectionPlane(SciChart3DSurface surface, PlaneNormal planeNormal, float position, bool visible, Color color) : base(new SCRTSceneEntity())
	{
		_surface = surface;
		_planeNormal = planeNormal;

		if (visible)
		{
			UpdateColor(color);
		}
		else
		{
			UpdateColor(null);
		}

		UpdatePosition(position);
	}

	/// <summary>
	/// Maps a data value to world space through the axis's current coordinate calculator; X and Z
	/// are shifted by half the world dimension and Y is not. With WorldDimensions.X of 300 and a
	/// calculated coordinate of 225, the X world position is 75. Any other normal throws.
	/// </summary>
	private float GetWorldPosition(double coordinatePosition, PlaneNormal coordinateDirection)
	{
		return coordinateDirection switch
		{
			PlaneNormal.XAxis => (float)_surface.XAxis.GetCurrentCoordinateCalculator().GetCoordinate(coordinatePosition) - (float)(_surface.WorldDimensions.X / 2f),
			PlaneNormal.YAxis => (float)_surface.YAxis.GetCurrentCoordinateCalculator().GetCoordinate(coordinatePosition),
			PlaneNormal.ZAxis => (float)_surface.ZAxis.GetCurrentCoordinateCalculator().GetCoordinate(coordinatePosition) - (float)(_surface.WorldDimensions.Z / 2f),
			_ => throw new ArgumentOutOfRangeException(nameof(coordinateDirection), coordinateDirection, null),
		};
	}

	public void UpdatePosition(double coordinatePosition)
	{
		_worldPosition = GetWorldPosition(coordinatePosition, _planeNormal);
	}

	public void UpdateColor(Color? color)
	{
		if (color is null)
		{
			_color = new Color() { A = 0, B = 0, R = 0, G = 0 };
			return;
		}

		_color = color.Value;
		// Alpha is forced to 100 of 255 so the plane stays see-through whatever colour is passed;
		// null gives alpha 0, which draws nothing visible.
		_color.A = 100;
	}

	/// <summary>
	/// The plane is registered as a transparent entity, matching its partial alpha.
	/// </summary>
	public override eSCRTSceneEntityKind GetKind()
	{
		return eSCRTSceneEntityKind.SCRT_SCENE_ENTITY_KIND_TRANSPARENT;
	}

	private void SetSurfaceRange()
	{
		_worldMinX = GetWorldPosition(Convert.ToSingle(_surface.XAxis.VisibleRange.Min), PlaneNormal.XAxis);
		_worldMaxX = GetWorldPosition(Convert.ToSingle(_surface.XAxis.VisibleRange.Max), PlaneNormal.XAxis);

		_worldMinY = GetWorldPosition(Convert.ToSingle(_surface.YAxis.VisibleRange.Min), PlaneNormal.YAxis);
		_worldMaxY = GetWorldPosition(Convert.ToSingle(_surface.YAxis.VisibleRange.Max), PlaneNormal.YAxis);

		_worldMinZ = GetWorldPosition(Convert.ToSingle(_surface.ZAxis.VisibleRange.Min), PlaneNormal.ZAxis);
		_worldMaxZ = GetWorldPosition(Convert.ToSingle(_surface.ZAxis.VisibleRange.Max), PlaneNormal.ZAxis);
	}

	public override void RenderScene(IRenderPassInfo3D rpi)
	{
		// https://www.scichart.com/questions/wpf/how-to-add-orthogonal-user-plugin-to-chart
		SetSurfaceRange();

		using (IImmediateLitMeshContext immediateContext = BeginLitMesh(TSRRenderMode.TRIANGLES))
		{
			// The default rasterizer state is pushed for this mesh and popped only after the mesh
			// context is disposed, so drawing that follows keeps its own state.
			VXccelEngine3D.PushRasterizerState(RasterizerStates.Default.TSRRasterizerState);

			immediateContext.SetVertexColor(_color);

			Vector3 cameraVector = _surface.Camera.Position;
			// The normal is set to the camera position vector for all six vertices, lighting the
			// plane as if it faced the camera.
			immediateContext.Normal3(cameraVector.X, cameraVector.Y, cameraVector.Z);

			// Each case emits six vertices, two triangles sharing a diagonal, that cover the
			// rectangle between the min and max of the other two axes at _worldPosition.
			switch (_planeNormal)
			{
				case PlaneNormal.XAxis:
					immediateContext.SetVertex3(_worldPosition, _worldMaxY, _worldMinZ);
					immediateContext.SetVertex3(_worldPosition, _worldMaxY, _worldMaxZ);
					immediateContext.SetVertex3(_worldPosition, _worldMinY, _worldMaxZ);
					immediateContext.SetVertex3(_worldPosition, _worldMaxY, _worldMinZ);
					immediateContext.SetVertex3(_worldPosition, _worldMinY, _worldMinZ);
					immediateContext.SetVertex3(_worldPosition, _worldMinY, _worldMaxZ);
					break;
				case PlaneNormal.YAxis:
					immediateContext.SetVertex3(_worldMaxX, _worldPosition, _worldMinZ);
					immediateContext.SetVertex3(_worldMaxX, _worldPosition, _worldMaxZ);
					immediateContext.SetVertex3(_worldMinX, _worldPosition, _worldMaxZ);
					immediateContext.SetVertex3(_worldMaxX, _worldPosition, _worldMinZ);
					immediateContext.SetVertex3(_worldMinX, _worldPosition, _worldMinZ);
					immediateContext.SetVertex3(_worldMinX, _worldPosition, _worldMaxZ);
					break;
				case PlaneNormal.ZAxis:
					immediateContext.SetVertex3(_worldMaxX, _worldMinY, _worldPosition);
					immediateContext.SetVertex3(_worldMaxX, _worldMaxY, _worldPosition);
					immediateContext.SetVertex3(_worldMinX, _worldMaxY, _worldPosition);
					immediateContext.SetVertex3(_worldMaxX, _worldMinY, _worldPosition);
					immediateContext.SetVertex3(_worldMinX, _worldMinY, _worldPosition);
					immediateContext.SetVertex3(_worldMinX, _worldMaxY, _worldPosition);
					break;
				default:
					throw new NotImplementedException();
			}
		}

		VXccelEngine3D.PopRasterizerState();
	}
}
