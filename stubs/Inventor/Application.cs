// Stand-in for Autodesk Inventor's API (not the real one): the application, its documents and its ribbons.
using System;
using System.IO;
using System.Linq;
using System.Runtime.InteropServices;

namespace Inventor
{
	[ProgId("Inventor.Application")]
	public class Application
	{
		public Application()
		{
			Documents = new Documents(this);
			UserInterfaceManager = new UserInterfaceManager();
			TransientGeometry = new TransientGeometry();
			ActiveView = new View();
			TransactionManager = new TransactionManager();
			CommandManager = new CommandManager();
			ApplicationEvents = new ApplicationEvents();
			Ready = true;
		}

		public bool Visible { get; set; }
		public bool Ready { get; private set; }
		public Documents Documents { get; private set; }
		public UserInterfaceManager UserInterfaceManager { get; private set; }
		public TransientGeometry TransientGeometry { get; private set; }
		public View ActiveView { get; private set; }
		public TransactionManager TransactionManager { get; private set; }
		public CommandManager CommandManager { get; private set; }
		public ApplicationEvents ApplicationEvents { get; private set; }
		/// <summary>
		/// Plain flags in this stub with no effect, while in Inventor they suspend screen redraws
		/// and prompts.
		/// </summary>
		public bool ScreenUpdating { get; set; }
		public bool SilentOperation { get; set; }

		/// <summary>
		/// The visible document opened last.
		/// </summary>
		public Document ActiveDocument
		{
			get { return Documents.Cast<Document>().LastOrDefault(d => d.Visible); }
		}

		public ProgressBar CreateProgressBar(bool DisplayInStatusBar, int NumberOfSteps, string Title, bool AllowCancel = false)
		{
			// Arguments are ignored and nothing is displayed, unlike Inventor, which shows a
			// progress bar with the given title and step count.
			return new ProgressBar();
		}
	}

	/// <summary>
	/// Open documents. Nothing is read from disk: a path gives an empty document of the type its extension names.
	/// </summary>
	public class Documents : InventorCollection<Document>
	{
		private readonly Application application;

		internal Documents(Application application) { this.application = application; }

		/// <summary>
		/// A template name with "Sheet Metal" gives a sheet-metal part, one with "Weldment" a weldment.
		/// </summary>
		public Document Add(DocumentTypeEnum DocumentType, string TemplateFileName = "", bool CreateVisible = true)
		{
			string template = TemplateFileName ?? "";
			Document doc;
			switch (DocumentType)
			{
				case DocumentTypeEnum.kPartDocumentObject:
					doc = new PartDocument(template.Contains("Sheet Metal") ? new SheetMetalComponentDefinition() : new PartComponentDefinition());
					break;
				case DocumentTypeEnum.kAssemblyDocumentObject:
					doc = new AssemblyDocument(template.Contains("Weldment") ? new WeldmentComponentDefinition() : new AssemblyComponentDefinition());
					break;
				case DocumentTypeEnum.kDrawingDocumentObject:
					doc = new DrawingDocument();
					break;
				default:
					throw new ArgumentException("Unknown document type " + DocumentType);
			}
			doc.Parent = application;
			doc.Visible = CreateVisible;
			return Added(doc);
		}

		internal void Remove(Document doc) { items.Remove(doc); }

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
			RibbonPanels = new RibbonPanels();
		}

		public RibbonPanels RibbonPanels { get; private set; }
		public string DisplayName { get; private set; }
		public string InternalName { get; private set; }
		public string ClientId { get; private set; }
	}
}
