// Stand-in for Autodesk Inventor's API (not the real one): the application, its documents and its ribbons.
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace Inventor
{
	[ProgId("Inventor.Application")]
	public class Application
	{
		public Application()
		{
			Documents = new Documents();
			UserInterfaceManager = new UserInterfaceManager();
			Ready = true;
		}

		public bool Visible { get; set; }
		public bool Ready { get; private set; }
		public Documents Documents { get; private set; }
		public UserInterfaceManager UserInterfaceManager { get; private set; }
	}

	/// <summary>
	/// Open documents. Nothing is read from disk: a path gives an empty document of the type its extension names.
	/// </summary>
	public class Documents : InventorCollection<Document>
	{
		/// <summary>
		/// A template name with "Sheet Metal" gives a sheet-metal part, one with "Weldment" a weldment.
		/// </summary>
		public Document Add(DocumentTypeEnum DocumentType, string TemplateFileName = "", bool CreateVisible = true)
		{
			string template = TemplateFileName ?? "";
			switch (DocumentType)
			{
				case DocumentTypeEnum.kPartDocumentObject:
					return Added(new PartDocument(template.Contains("Sheet Metal") ? new SheetMetalComponentDefinition() : new PartComponentDefinition()));
				case DocumentTypeEnum.kAssemblyDocumentObject:
					return Added(new AssemblyDocument(template.Contains("Weldment") ? new WeldmentComponentDefinition() : new AssemblyComponentDefinition()));
				case DocumentTypeEnum.kDrawingDocumentObject:
					return Added(new DrawingDocument());
			}
			throw new ArgumentException("Unknown document type " + DocumentType);
		}

		public Document Open(string FullDocumentName, bool OpenVisible = true)
		{
			switch (Path.GetExtension(FullDocumentName).ToLowerInvariant())
			{
				case ".ipt": return Add(DocumentTypeEnum.kPartDocumentObject, "", OpenVisible);
				case ".iam": return Add(DocumentTypeEnum.kAssemblyDocumentObject, "", OpenVisible);
				case ".idw": return Add(DocumentTypeEnum.kDrawingDocumentObject, "", OpenVisible);
			}
			throw new ArgumentException("Not an Inventor document: " + FullDocumentName);
		}
	}

	public class UserInterfaceManager
	{
		public Ribbons Ribbons { get; private set; }

		public UserInterfaceManager()
		{
			Ribbons = new Ribbons();
		}
	}

	/// <summary>
	/// One ribbon for each environment of Inventor, by its internal name.
	/// </summary>
	public class Ribbons : InventorCollection<Ribbon>
	{
		internal Ribbons()
		{
			foreach (string name in new string[] { "ZeroDoc", "Part", "Assembly", "Drawing", "Presentation", "iFeatures", "UnknownDocument" })
				Added(new Ribbon(name));
		}

		public Ribbon this[string InternalName] { get { return Find(r => r.InternalName == InternalName, InternalName); } }
	}

	public class Ribbon
	{
		internal Ribbon(string internalName)
		{
			InternalName = internalName;
			RibbonTabs = new RibbonTabs();
		}

		public string InternalName { get; private set; }
		public RibbonTabs RibbonTabs { get; private set; }
	}

	/// <summary>
	/// Tabs of a ribbon; the host adds Inventor's own tabs through Add too.
	/// </summary>
	public class RibbonTabs : InventorCollection<RibbonTab>
	{
		public RibbonTab this[string InternalName] { get { return Find(t => t.InternalName == InternalName, InternalName); } }

		public RibbonTab Add(string DisplayName, string InternalName, string ClientId)
		{
			return Added(new RibbonTab(DisplayName, InternalName, ClientId));
		}
	}

	public class RibbonTab
	{
		internal RibbonTab(string displayName, string internalName, string clientId)
		{
			DisplayName = displayName;
			InternalName = internalName;
			ClientId = clientId;
		}

		public string DisplayName { get; private set; }
		public string InternalName { get; private set; }
		public string ClientId { get; private set; }
	}
}
