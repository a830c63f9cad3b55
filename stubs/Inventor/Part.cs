// Stand-in for Autodesk Inventor's API (not the real one): part definitions, sheet metal and units.
// What Inventor computes from geometry (volume, flat pattern size) is set by the host.
using System.Collections.Generic;

namespace Inventor
{
	public class PartComponentDefinition : ComponentDefinition
	{
		public PartComponentDefinition()
		{
			MassProperties = new MassProperties();
		}

		public MassProperties MassProperties { get; private set; }
	}

	public class MassProperties
	{
		/// <summary>Volume in cm³.</summary>
		public double Volume { get; set; }
	}

	public class SheetMetalComponentDefinition : PartComponentDefinition
	{
		public SheetMetalComponentDefinition()
		{
			Thickness = new Parameter();
			ActiveSheetMetalStyle = new SheetMetalStyle();
		}

		public bool HasFlatPattern { get { return FlatPattern != null; } }
		public FlatPattern FlatPattern { get; private set; }
		public Parameter Thickness { get; private set; }
		public SheetMetalStyle ActiveSheetMetalStyle { get; private set; }

		public void Unfold()
		{
			FlatPattern = new FlatPattern();
		}
	}

	/// <summary>Size of the flat pattern in cm.</summary>
	public class FlatPattern
	{
		public double Width { get; set; }
		public double Length { get; set; }
	}

	public class Parameter
	{
		public double Value { get; set; }
	}

	public class SheetMetalStyle
	{
		public string Name { get; set; }
		public double Thickness { get; set; }
	}

	public class UnitsOfMeasure
	{
		static readonly Dictionary<UnitsTypeEnum, double> centimetres = new Dictionary<UnitsTypeEnum, double>
		{
			{ UnitsTypeEnum.kCentimeterLengthUnits, 1 },
			{ UnitsTypeEnum.kMillimeterLengthUnits, 0.1 },
			{ UnitsTypeEnum.kMeterLengthUnits, 100 },
			{ UnitsTypeEnum.kInchLengthUnits, 2.54 }
		};

		public UnitsOfMeasure()
		{
			LengthUnits = UnitsTypeEnum.kCentimeterLengthUnits;
		}

		public UnitsTypeEnum LengthUnits { get; set; }

		public double ConvertUnits(double Value, UnitsTypeEnum InputUnits, UnitsTypeEnum OutputUnits)
		{
			return Value * centimetres[InputUnits] / centimetres[OutputUnits];
		}
	}
}
