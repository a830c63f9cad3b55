// Stand-in for Autodesk Inventor's API (not the real one): transient geometry, the view and its camera.
// Nothing is rendered: the camera and the view only keep what they are given.
namespace Inventor
{
	public class TransientGeometry
	{
		public Matrix CreateMatrix() { return new Matrix(); }
		public Point CreatePoint(double XCoord = 0, double YCoord = 0, double ZCoord = 0) { return new Point { X = XCoord, Y = YCoord, Z = ZCoord }; }
		public Point2d CreatePoint2d(double XCoord = 0, double YCoord = 0) { return new Point2d { X = XCoord, Y = YCoord }; }
		public UnitVector CreateUnitVector(double XCoord = 1, double YCoord = 0, double ZCoord = 0) { return new UnitVector { X = XCoord, Y = YCoord, Z = ZCoord }; }
	}

	/// <summary>
	/// 4x4 matrix, cells indexed from 1; a new one is the identity.
	/// </summary>
	public class Matrix
	{
		private readonly double[,] cells = { { 1, 0, 0, 0 }, { 0, 1, 0, 0 }, { 0, 0, 1, 0 }, { 0, 0, 0, 1 } };

		public double get_Cell(int Row, int Column) { return cells[Row - 1, Column - 1]; }
		public void set_Cell(int Row, int Column, double Value) { cells[Row - 1, Column - 1] = Value; }
	}

	public class Point
	{
		public double X { get; set; }
		public double Y { get; set; }
		public double Z { get; set; }
	}

	public class Point2d
	{
		public double X { get; set; }
		public double Y { get; set; }
	}

	public class UnitVector
	{
		public double X { get; set; }
		public double Y { get; set; }
		public double Z { get; set; }
	}

	/// <summary>
	/// The graphics window; its size in pixels is set by the host.
	/// </summary>
	public class View
	{
		public View()
		{
			Camera = new Camera();
			Visible = true;
		}

		public Camera Camera { get; private set; }
		public bool Visible { get; set; }
		public int Width { get; set; }
		public int Height { get; set; }

		public void SetCurrentAsHome(bool FitToView = false) { }
		public void Update() { }
	}

	public class Camera
	{
		public Point Eye { get; set; }
		public Point Target { get; set; }
		public UnitVector UpVector { get; set; }
		public bool Perspective { get; set; }

		public void Fit() { }
		public void Apply() { }
	}
}
