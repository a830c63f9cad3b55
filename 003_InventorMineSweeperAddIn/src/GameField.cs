/*
 * Builds a random minesweeper board: the constructor first puts the mines on distinct random
 * cells, then gives every other cell the count of mines around it by calling MinesAround on the
 * finished layout. The public field array holds the result.
 */
using System;

namespace InventorMineSweeperAddIn
{
    /// <summary>
    /// Mine field: 9 for a mine, else the number of mines among the eight neighbours.
    /// </summary>
    public class GameField
    {
        public int[,] field;

        public GameField(int rows, int columns, int mines)
        {
            this.field = new int[rows, columns];
            Random random = new Random();

            // Miny na nahodna ruzna pole
            for (int placed = 0; placed < mines; )
            {
                int r = random.Next(rows);
                int c = random.Next(columns);
                // placed grows only on a cell not yet mined, so a repeated draw is drawn again and
                // exactly mines distinct cells end up holding 9.
                if (this.field[r, c] != 9)
                {
                    this.field[r, c] = 9;
                    placed++;
                }
            }

            // Counting waits until all mines are placed; a count taken while placing would miss
            // later mines.
            for (int r = 0; r < rows; r++)
            {
                for (int c = 0; c < columns; c++)
                {
                    if (this.field[r, c] != 9)
                        this.field[r, c] = this.MinesAround(r, c);
                }
            }
        }

        private int MinesAround(int row, int col)
        {
            int mines = 0;
            // The window is clipped at the border, e.g. the corner (0,0) looks at rows 0-1 and
            // columns 0-1 only; the cell itself is included but holds no mine when called.
            for (int r = Math.Max(row - 1, 0); r <= Math.Min(row + 1, this.field.GetLength(0) - 1); r++)
            {
                for (int c = Math.Max(col - 1, 0); c <= Math.Min(col + 1, this.field.GetLength(1) - 1); c++)
                {
                    if (this.field[r, c] == 9)
                        mines++;
                }
            }
            return mines;
        }
    }
}
