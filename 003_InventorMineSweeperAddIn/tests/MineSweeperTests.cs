/*
 * xUnit tests that play the add-in through InventorHost: host.Run takes text commands such as
 * "new", "close", "edit r c" or a cell "r c", optionally after "ctrl ", and returns the printed
 * board. They check mine placement, opening, marking, chording, winning, game over and the
 * constructors.
 */
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using Inventor;
using InventorHost;
using Xunit;

namespace InventorMineSweeperAddIn.Tests
{
	public class MineSweeperTests
	{
		private readonly Host host = new Host();

		/// <summary>
		/// The tile's stored number: 9 for a mine, else the mines around it, as the first test
		/// checks.
		/// </summary>
		private int Value(int r, int c) { return (int)host.Tile(r, c).AttributeSets["RaldeRio.MineSweeper"]["value"].Value; }

		private string Shown(int r, int c)
		{
			ComponentOccurrence tile = host.Tile(r, c);
			// A hidden tile is an opened empty one and reads as ""; visible tiles report their
			// view representation: "Base" closed, "Mark", "Mine" or a digit.
			return tile.Visible ? tile.ActiveDesignViewRepresentation : "";
		}

		private static IEnumerable<int[]> Cells(int rows = 10, int columns = 10)
		{
			for (int r = 0; r < rows; r++)
				for (int c = 0; c < columns; c++)
					yield return new int[] { r, c };
		}

		private static IEnumerable<int[]> Neighbours(int[] cell)
		{
			// Up to eight cells around, clipped to the 10x10 board; the corner (0,0) has three.
			return Cells().Where(n => (n[0] != cell[0] || n[1] != cell[1]) && System.Math.Abs(n[0] - cell[0]) <= 1 && System.Math.Abs(n[1] - cell[1]) <= 1);
		}

		private int[] First(System.Func<int, bool> value) { return Cells().First(p => value(Value(p[0], p[1]))); }

		private string Click(int[] cell, string keys = "") { return host.Run(keys + cell[0] + " " + cell[1]); }

		[Fact]
		public void Button_StartsTenByTenGameWithTenMinesCountedAround()
		{
			string board = host.Run("new");
			// Each closed tile appears as "Base" in the board text, so 100 means none is open.
			Assert.Equal(100, Regex.Matches(board, "Base").Count);
			Assert.Equal(10, Cells().Count(p => Value(p[0], p[1]) == 9));
			foreach (int[] p in Cells().Where(p => Value(p[0], p[1]) != 9))
				Assert.Equal(Neighbours(p).Count(n => Value(n[0], n[1]) == 9), Value(p[0], p[1]));
		}

		[Fact]
		public void DoubleClick_OnNumberShowsItOnly()
		{
			host.Run("new");
			int[] number = First(v => v > 0 && v < 9);
			string board = Click(number);
			Assert.Equal(Value(number[0], number[1]).ToString(), Shown(number[0], number[1]));
			Assert.Equal(99, Regex.Matches(board, "Base").Count);
		}

		[Fact]
		public void DoubleClick_OnZeroOpensItsEmptyRegionAndBorder()
		{
			host.Run("new");
			int[] zero = First(v => v == 0);
			// The expected region is built independently: a depth-first walk from the zero that
			// expands only zeros, so numbered border cells are opened but not walked past; a
			// failed Add skips cells already seen.
			HashSet<string> opened = new HashSet<string>();
			Stack<int[]> todo = new Stack<int[]>(new[] { zero });
			while (todo.Count > 0)
			{
				int[] p = todo.Pop();
				if (!opened.Add(p[0] + " " + p[1]) || Value(p[0], p[1]) != 0)
					continue;
				foreach (int[] n in Neighbours(p))
					todo.Push(n);
			}
			Click(zero);
			foreach (int[] p in Cells())
			{
				string expected = !opened.Contains(p[0] + " " + p[1]) ? "Base" : Value(p[0], p[1]) == 0 ? "" : Value(p[0], p[1]).ToString();
				Assert.Equal(expected, Shown(p[0], p[1]));
			}
		}

		[Fact]
		public void DoubleClick_OnMineShowsAllMinesAndEndsTheGame()
		{
			host.Run("new");
			int[] mine = First(v => v == 9);
			string board = Click(mine);
			Assert.Contains("Game over", board);
			foreach (int[] p in Cells())
				Assert.Equal(Value(p[0], p[1]) == 9 ? "Mine" : Value(p[0], p[1]) == 0 ? "" : Value(p[0], p[1]).ToString(), Shown(p[0], p[1]));
			int[] otherMine = Cells().Last(p => Value(p[0], p[1]) == 9);
			// A click on a second mine after the end must not end the game again: the output
			// mentions "Game over" once.
			Assert.Single(Regex.Matches(Click(otherMine), "Game over"));
		}

		[Fact]
		public void DoubleClick_InASecondGameLeavesTheFirstAlone()
		{
			host.Run("new");
			AssemblyDocument first = host.Game;
			host.Run("new");
			Assert.Contains("Game over", Click(First(v => v == 9)));
			Assert.Equal(0, first.ComponentDefinition.ClientGraphicsCollection.Count);
		}

		[Fact]
		public void CtrlDoubleClick_MarksAndUnmarksAndMarkedTileIgnoresDoubleClick()
		{
			host.Run("new");
			int[] safe = First(v => v != 9);
			Click(safe, "ctrl ");
			Assert.Equal("Mark", Shown(safe[0], safe[1]));
			Click(safe);
			Assert.Equal("Mark", Shown(safe[0], safe[1]));
			Click(safe, "ctrl ");
			Assert.Equal("Base", Shown(safe[0], safe[1]));
		}

		[Fact]
		public void DoubleClick_OnOpenNumberWithMatchingMarksOpensNeighbours()
		{
			host.Run("new");
			int[] number = First(v => v > 0 && v < 9);
			Click(number);
			// Without marks around it, a second click on an open number opens nothing.
			Click(number);
			Assert.All(Neighbours(number), n => Assert.Equal("Base", Shown(n[0], n[1])));

			// Marking exactly the mines around lets the click open all other neighbours, zeros
			// showing as empty.
			foreach (int[] n in Neighbours(number).Where(n => Value(n[0], n[1]) == 9))
				Click(n, "ctrl ");
			string board = Click(number);
			foreach (int[] n in Neighbours(number))
				Assert.Equal(Value(n[0], n[1]) == 9 ? "Mark" : Value(n[0], n[1]) == 0 ? "" : Value(n[0], n[1]).ToString(), Shown(n[0], n[1]));
			Assert.DoesNotContain("Game over", board);
		}

		[Fact]
		public void DoubleClick_OnOpenNumberWithWrongMarksEndsTheGameOnce()
		{
			// A number from 2 to 8 with at least that many safe neighbours, so as many marks as
			// its value can all go on safe tiles.
			System.Func<int[], bool> wronglyMarkable = p => Value(p[0], p[1]) >= 2 && Value(p[0], p[1]) < 9
				&& Neighbours(p).Count(n => Value(n[0], n[1]) != 9) >= Value(p[0], p[1]);
			host.Run("new");
			while (!Cells().Any(wronglyMarkable))
			{
				host.Run("close");
				host.Run("new");
			}
			int[] number = Cells().First(wronglyMarkable);
			Click(number);
			// The mark count matches the number but every mark is wrong, so the click opens a mine
			// and the game must end exactly once.
			foreach (int[] n in Neighbours(number).Where(n => Value(n[0], n[1]) != 9).Take(Value(number[0], number[1])))
				Click(n, "ctrl ");
			Assert.Single(Regex.Matches(Click(number), "Game over"));
		}

		[Fact]
		public void OpeningEverySafeTile_WinsTheGame()
		{
			host.Run("new");
			string board = "";
			// The query is lazy, so each tile is checked just before its click and tiles already
			// opened by an earlier empty region are skipped.
			foreach (int[] p in Cells().Where(p => Value(p[0], p[1]) != 9 && Shown(p[0], p[1]) == "Base"))
				board = Click(p);
			Assert.Contains("!!! BINGHO !!!", board);
			Assert.DoesNotContain("Game over", board);
		}

		[Fact]
		public void InPlaceEdit_IsRefusedDuringTheGameAndAllowedOnceTheDocumentIsClosed()
		{
			host.Run("new");
			Assert.Contains("edit refused", host.Run("edit 1 1"));
			Assert.Contains("no document open", host.Run("close"));
			Assert.Contains("edit allowed", host.Run("edit 1 1"));
		}

		[Fact]
		public void SixArgumentConstructor_BuildsTheGivenField()
		{
			// Application, assembly and tile file names, then 4 rows, 7 columns and 5 mines: 28
			// tiles, with (3,6) the last one.
			new InventorMineSweeper(host.Application, "Game.iam", "Tile.ipt", 4, 7, 5);
			Assert.Equal(28, host.Game.ComponentDefinition.Occurrences.Count);
			Assert.Equal(5, Cells(4, 7).Count(p => Value(p[0], p[1]) == 9));
			Assert.Equal("Base", Shown(3, 6));
		}

		[Fact]
		public void DefaultConstructor_PlaysInTheInventorOfAILauncher()
		{
			InventorMineSweeper game = new InventorMineSweeper();
			BindingFlags own = BindingFlags.NonPublic | BindingFlags.Instance;
			Inventor.Application app = (Inventor.Application)typeof(InventorMineSweeper).GetField("iApp", own).GetValue(game);
			Assert.True(app.Visible);
			Assert.Equal(100, ((AssemblyDocument)app.ActiveDocument).ComponentDefinition.Occurrences.Count);
		}
	}
}
