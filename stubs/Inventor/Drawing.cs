// Stand-in for Autodesk Inventor's API (not the real one): drawings, sheets and views.
// What Inventor computes (a sheet's size in cm, a view's scale) is set by the host through Add.
namespace Inventor
{
	public class DrawingDocument : Document
	{
		internal DrawingDocument() : base(DocumentTypeEnum.kDrawingDocumentObject)
		{
			Sheets = new Sheets();
		}

		public Sheets Sheets { get; private set; }
	}

	public class Sheets : InventorCollection<Sheet>
	{
		public Sheet Add(DrawingSheetSizeEnum SheetSize, double Width, double Height)
		{
			return Added(new Sheet { Size = SheetSize, Width = Width, Height = Height });
		}
	}

	public class Sheet
	{
		internal Sheet()
		{
			DrawingViews = new DrawingViews();
		}

		public DrawingSheetSizeEnum Size { get; internal set; }
		public double Width { get; internal set; }
		public double Height { get; internal set; }
		public DrawingViews DrawingViews { get; private set; }
	}

	public class DrawingViews : InventorCollection<DrawingView>
	{
		public DrawingView Add(double Scale, string ScaleString)
		{
			return Added(new DrawingView { Scale = Scale, ScaleString = ScaleString });
		}
	}

	public class DrawingView
	{
		public double Scale { get; internal set; }
		public string ScaleString { get; internal set; }
	}
}
