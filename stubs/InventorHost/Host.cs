// Stand-in for the Autodesk Inventor program (not the real one): a console host that does Inventor's part
// for the MineSweeper add-in. It makes the Application, loads the add-in, turns commands into the user's
// actions (a click on the ribbon button, a double-click on a tile, an in-place edit, closing the document)
// and prints the board as the view shows it.
using System;
using System.Linq;
using System.Text;
using Inventor;
using InventorMineSweeperAddIn;

namespace InventorHost
{
	public class Host
	{
		private readonly ApplicationAddInServer addIn;

		public Host()
		{
			Application = new Inventor.Application();
			Application.ActiveView.Width = 1200;
			Application.ActiveView.Height = 800;
			addIn = new StandardAddInServer();
			addIn.Activate(new ApplicationAddInSite(Application), true);
		}

		public Inventor.Application Application { get; private set; }

		/// <summary>
		/// The assembly in the graphics window, if one is open.
		/// </summary>
		public AssemblyDocument Game { get { return Application.ActiveDocument as AssemblyDocument; } }

		public static int Row(ComponentOccurrence tile) { return (int)tile.Transformation.get_Cell(2, 4); }
		public static int Column(ComponentOccurrence tile) { return -(int)tile.Transformation.get_Cell(1, 4); }

		public ComponentOccurrence Tile(int row, int column)
		{
			return Game.ComponentDefinition.Occurrences.Cast<ComponentOccurrence>().First(o => Row(o) == row && Column(o) == column);
		}

		/// <summary>
		/// Runs one command: new, R C, ctrl R C, edit R C, close, quit. Gives what the user sees then.
		/// </summary>
		public string Run(string command)
		{
			string[] words = command.Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
			string said = "";
			switch (words.Length == 0 ? "" : words[0])
			{
				case "new":
					ClickAddInButton();
					break;
				case "ctrl":
					DoubleClick(int.Parse(words[1]), int.Parse(words[2]), ShiftStateEnum.kCtrlDown);
					break;
				case "edit":
					NameValueMap context = new NameValueMap();
					context.Add("InternalName", "CompositeChange");
					context.Add("InternalNamesList", new string[] { "AMxBeginEditComponent" });
					HandlingCodeEnum code = Application.ApplicationEvents.RaiseOnDocumentChange(Game, EventTimingEnum.kBefore, CommandTypesEnum.kShapeEditCmdType, context);
					said = code == HandlingCodeEnum.kEventCanceled ? "edit refused by the add-in\n" : "edit allowed\n";
					break;
				case "close":
					Game.Close();
					break;
				case "quit":
					addIn.Deactivate();
					return "";
				default:
					DoubleClick(int.Parse(words[0]), int.Parse(words[1]), ShiftStateEnum.kShiftStateNone);
					break;
			}
			return said + Board();
		}

		private void ClickAddInButton()
		{
			string clientId = addIn.GetType().GUID.ToString("B");
			foreach (Ribbon ribbon in Application.UserInterfaceManager.Ribbons)
				foreach (RibbonTab tab in ribbon.RibbonTabs)
					foreach (RibbonPanel panel in tab.RibbonPanels)
						foreach (CommandControl control in panel.CommandControls)
							if (string.Equals(control.ControlDefinition.ClientId, clientId, StringComparison.OrdinalIgnoreCase))
							{
								control.ControlDefinition.Execute();
								return;
							}
			throw new InvalidOperationException("The add-in has no button");
		}

		// An invisible tile can't be picked: the double-click then selects nothing
		private void DoubleClick(int row, int column, ShiftStateEnum keys)
		{
			ComponentOccurrence tile = Tile(row, column);
			ObjectsEnumerator selected = tile.Visible ? new ObjectsEnumerator(tile) : new ObjectsEnumerator();
			Application.CommandManager.UserInputEvents.RaiseOnDoubleClick(selected, keys, Application.ActiveView);
		}

		/// <summary>
		/// Each visible tile's design view representation, a blank for an invisible one, then the texts over the view.
		/// </summary>
		public string Board()
		{
			if (Game == null)
				return "no document open\n";
			ComponentOccurrence[] tiles = Game.ComponentDefinition.Occurrences.Cast<ComponentOccurrence>().ToArray();
			int rows = tiles.Max(o => Row(o)) + 1;
			int columns = tiles.Max(o => Column(o)) + 1;
			string[,] cells = new string[rows, columns];
			foreach (ComponentOccurrence tile in tiles)
				cells[Row(tile), Column(tile)] = tile.Visible ? tile.ActiveDesignViewRepresentation : "";
			StringBuilder board = new StringBuilder();
			for (int r = 0; r < rows; r++)
			{
				for (int c = 0; c < columns; c++)
					board.Append((cells[r, c] ?? "").PadRight(5));
				board.Append('\n');
			}
			foreach (ClientGraphics graphics in Game.ComponentDefinition.ClientGraphicsCollection)
				foreach (GraphicsNode node in graphics)
					foreach (TextGraphics text in node)
						board.Append(text.Text).Append('\n');
			return board.ToString();
		}

		static void Main()
		{
			Host host = new Host();
			Console.WriteLine("Inventor host: new | R C | ctrl R C | edit R C | close | quit");
			string line;
			while ((line = Console.ReadLine()) != null && line.Trim() != "quit")
			{
				try
				{
					Console.Write(host.Run(line));
				}
				catch (Exception ex)
				{
					Console.WriteLine(ex.Message);
				}
			}
			host.Run("quit");
		}
	}
}
