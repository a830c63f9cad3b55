// Stand-in for Autodesk Inventor's API (not the real one): documents, their property sets and component definitions.
namespace Inventor
{
	/// <summary>
	/// A document here starts with no property sets and Update does nothing, whereas an Inventor
	/// document always holds its built-in property sets and Update recomputes it.
	/// </summary>
	public class _Document
	{
		internal _Document(DocumentTypeEnum documentType)
		{
			DocumentType = documentType;
			PropertySets = new PropertySets();
			DocumentEvents = new DocumentEvents();
		}

		public DocumentTypeEnum DocumentType { get; private set; }
		public PropertySets PropertySets { get; private set; }
		public DocumentEvents DocumentEvents { get; private set; }
		public Application Parent { get; internal set; }
		public bool Visible { get; internal set; }

		public void Update() { }

		/// <summary>
		/// Raises OnClose before and after the document leaves the open documents.
		/// </summary>
		public void Close(bool SkipSave = false)
		{
			// SkipSave is ignored and nothing is saved, unlike Inventor, which may save a changed
			// document when SkipSave is false.
			DocumentEvents.RaiseOnClose(EventTimingEnum.kBefore);
			Parent.Documents.Remove((Document)this);
			DocumentEvents.RaiseOnClose(EventTimingEnum.kAfter);
		}
	}

	public class Document : _Document
	{
		internal Document(DocumentTypeEnum documentType) : base(documentType) { }
	}

	public class PropertySets : InventorCollection<PropertySet>
	{
		public PropertySet this[string Name] { get { return Find(s => s.Name == Name, Name); } }

		public PropertySet Add(string Name)
		{
			return Added(new PropertySet(Name));
		}
	}

	public class PropertySet : InventorCollection<Property>
	{
		internal PropertySet(string name) { Name = name; }

		public string Name { get; private set; }

		public Property this[string Name] { get { return Find(p => p.Name == Name, Name); } }

		public Property Add(object PropValue, string Name)
		{
			return Added(new Property { Name = Name, Value = PropValue });
		}
	}

	public class Property
	{
		public string Name { get; internal set; }
		public object Value { get; set; }
	}

	public class ComponentDefinition
	{
	}

	public class PartDocument : Document
	{
		internal PartDocument(PartComponentDefinition definition) : base(DocumentTypeEnum.kPartDocumentObject)
		{
			ComponentDefinition = definition;
			UnitsOfMeasure = new UnitsOfMeasure();
		}

		public PartComponentDefinition ComponentDefinition { get; private set; }
		public UnitsOfMeasure UnitsOfMeasure { get; private set; }
	}

	public class AssemblyDocument : Document
	{
		internal AssemblyDocument(AssemblyComponentDefinition definition) : base(DocumentTypeEnum.kAssemblyDocumentObject)
		{
			ComponentDefinition = definition;
		}

		public AssemblyComponentDefinition ComponentDefinition { get; private set; }
	}

	public class AssemblyComponentDefinition : ComponentDefinition
	{
		public AssemblyComponentDefinition()
		{
			Occurrences = new ComponentOccurrences();
			ClientGraphicsCollection = new ClientGraphicsCollection();
		}

		public ComponentOccurrences Occurrences { get; private set; }
		public ClientGraphicsCollection ClientGraphicsCollection { get; private set; }
	}

	public class WeldmentComponentDefinition : AssemblyComponentDefinition
	{
	}
}
