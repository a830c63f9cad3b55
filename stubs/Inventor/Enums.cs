// Stand-in for Autodesk Inventor's API (not the real one): the enumerations that the project uses.
namespace Inventor
{
	public enum DocumentTypeEnum
	{
		kUnknownDocumentObject = 12289,
		kPartDocumentObject = 12290,
		kAssemblyDocumentObject = 12291,
		kDrawingDocumentObject = 12292
	}

	public enum DrawingSheetSizeEnum
	{
		kDefaultDrawingSheetSize, kCustomDrawingSheetSize,
		kADrawingSheetSize, kBDrawingSheetSize, kCDrawingSheetSize, kDDrawingSheetSize, kEDrawingSheetSize, kFDrawingSheetSize,
		kA0DrawingSheetSize, kA1DrawingSheetSize, kA2DrawingSheetSize, kA3DrawingSheetSize, kA4DrawingSheetSize
	}

	public enum UnitsTypeEnum
	{
		kCentimeterLengthUnits = 11268,
		kMillimeterLengthUnits = 11269,
		kMeterLengthUnits = 11270,
		kInchLengthUnits = 11272
	}
}
