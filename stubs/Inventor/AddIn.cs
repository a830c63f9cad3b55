// Stand-in for Autodesk Inventor's API (not the real one): what an add-in is loaded through, and its commands.
namespace Inventor
{
	public interface ApplicationAddInServer
	{
		void Activate(ApplicationAddInSite AddInSiteObject, bool FirstTime);
		void Deactivate();
		void ExecuteCommand(int CommandID);
		object Automation { get; }
	}

	public class ApplicationAddInSite
	{
		public ApplicationAddInSite(Application application) { Application = application; }

		public Application Application { get; private set; }
	}

	public class CommandManager
	{
		public CommandManager()
		{
			UserInputEvents = new UserInputEvents();
			ControlDefinitions = new ControlDefinitions();
		}

		public UserInputEvents UserInputEvents { get; private set; }
		public ControlDefinitions ControlDefinitions { get; private set; }
	}

	public enum ButtonDisplayEnum { kDisplayTextInLearningMode = 37378 }

	public class ControlDefinitions : InventorCollection<ButtonDefinition>
	{
		public ButtonDefinition AddButtonDefinition(string DisplayName, string InternalName, CommandTypesEnum Classification, object ClientId,
			string DescriptionText = "", string ToolTipText = "", object StandardIcon = null, object LargeIcon = null,
			ButtonDisplayEnum ButtonDisplay = ButtonDisplayEnum.kDisplayTextInLearningMode)
		{
			// Only the names and a string client id are kept in this stub; classification, texts,
			// icons and display are ignored, unlike Inventor, which keeps the description and
			// tooltip.
			return Added(new ButtonDefinition { DisplayName = DisplayName, InternalName = InternalName, ClientId = ClientId as string });
		}
	}

	public class ButtonDefinition
	{
		public string DisplayName { get; internal set; }
		public string InternalName { get; internal set; }
		public string ClientId { get; internal set; }

		public event ButtonDefinitionSink_OnExecuteEventHandler OnExecute;

		/// <summary>
		/// Runs the command, as a click on its button does.
		/// </summary>
		public void Execute()
		{
			if (OnExecute != null)
				OnExecute(new NameValueMap());
		}
	}

	public class RibbonPanels : InventorCollection<RibbonPanel>
	{
		public RibbonPanel Add(string DisplayName, string InternalName, string ClientId, string TargetPanelInternalName = "", bool InsertBeforeTargetPanel = false)
		{
			// Every argument is ignored in this stub, so the panel gets no name or position.
			return Added(new RibbonPanel());
		}
	}

	public class RibbonPanel
	{
		internal RibbonPanel() { CommandControls = new CommandControls(); }

		public CommandControls CommandControls { get; private set; }
	}

	public class CommandControls : InventorCollection<CommandControl>
	{
		public CommandControl AddButton(ButtonDefinition ButtonDefinition, bool UseLargeIcon = false, bool ShowText = true, string TargetControlInternalName = "", bool InsertBeforeTargetControl = false)
		{
			return Added(new CommandControl { ControlDefinition = ButtonDefinition });
		}
	}

	public class CommandControl
	{
		public ButtonDefinition ControlDefinition { get; internal set; }
	}
}
