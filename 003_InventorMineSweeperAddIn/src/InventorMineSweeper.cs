/*
 * Runs a Minesweeper game inside an Inventor assembly, where each grid cell is a grounded
 * component occurrence. Per-cell state (mine count, row, column, hidden, marked) lives in integer
 * attributes on each occurrence, and the mineFields array maps grid positions back to those
 * occurrences. A double-click is routed through UserInputEvents_OnDoubleClick to
 * Occurrence_DoubleClick, which either toggles a mark or uncovers cells. After each click the game
 * checks for a win. Uncovering a mine triggers GameOver. Every model change runs inside an
 * Inventor transaction, with screen updating and the view switched off until it finishes.
 */
using System;
using System.Linq;
using Inventor;

namespace InventorMineSweeperAddIn
{
    public partial class InventorMineSweeper
    {
        /// <summary>
        /// Host application, used for documents, transactions, the view and screen-update flags.
        /// </summary>
        private Inventor.Application iApp;
        /// <summary>
        /// Assembly document that holds every cell occurrence; transactions are started against it.
        /// </summary>
        private AssemblyDocument GameAsm;
        /// <summary>
        /// Layout generated for the current game; its field array supplies the grid size and the
        /// value stored on each cell.
        /// </summary>
        private GameField gameField;
        private TransientGeometry tg;
        /// <summary>
        /// Grid of cell occurrences indexed [row, column], matching the row and column attributes
        /// stored on each occurrence. It is used to find neighbours and to check that a clicked
        /// object belongs to the game.
        /// </summary>
        private ComponentOccurrence[,] mineFields;
        /// <summary>
        /// Set only after a mine has been revealed; a non-null value blocks both the win check and
        /// further neighbour uncovering.
        /// </summary>
        private InventorMessage gameOverMsg;
        private InventorMessage gameWinMsg;


        /// <summary>
        /// Delegates to the single-argument constructor, using the Application returned by the
        /// launcher.
        /// </summary>
        public InventorMineSweeper() : this(AICommon.AILauncher.InventorApplication())
        {   
        }

        /// <summary>
        /// Builds the game from a caller-supplied template, cell file and grid size. The new
        /// assembly is opened visible, and its field is built before InitProcedures runs.
        /// </summary>
        public InventorMineSweeper(Inventor.Application iApp, string gameFieldAsmFileName, string mineFieldFileName, int rows, int columns, int mines)
        {
            this.iApp = iApp;
            this.tg = iApp.TransientGeometry;
            this.GameAsm = iApp.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject, gameFieldAsmFileName, true) as AssemblyDocument;
            this.BuildGameField(this.GameAsm, this.GetFieldComponentDefinition(mineFieldFileName), rows, columns, mines);

            InitProcedures(iApp);
        }

        /// <summary>
        /// Creates an empty visible assembly and fills it with the default field from the
        /// single-argument BuildGameField.
        /// </summary>
        public InventorMineSweeper(Inventor.Application iApp)
        {
            this.iApp = iApp;
            this.tg = iApp.TransientGeometry;
            this.GameAsm = iApp.Documents.Add(DocumentTypeEnum.kAssemblyDocumentObject, "", true) as AssemblyDocument;

            this.BuildGameField(this.GameAsm);

            InitProcedures(iApp);
        }

        /// <summary>
        /// Before the game assembly closes, EndGame runs; the close itself is reported as handled
        /// and is not cancelled.
        /// </summary>
        private void GameAsm_OnClose(EventTimingEnum BeforeOrAfter, NameValueMap Context, out HandlingCodeEnum HandlingCode)
        {
            HandlingCode = HandlingCodeEnum.kEventHandled;

            if (BeforeOrAfter == EventTimingEnum.kBefore)
            {
                this.EndGame();
            }
        }

        /// <summary>
        /// Only the before-phase of a change is inspected. A composite change whose internal-name
        /// list includes the begin-edit-component command is cancelled, so the player cannot open a
        /// cell for in-place editing. Any failure while reading the context keys is swallowed, and
        /// the change is allowed.
        /// </summary>
        private void ApplicationEvents_OnDocumentChange(Inventor._Document DocumentObject, EventTimingEnum BeforeOrAfter,
            CommandTypesEnum ReasonsForChange, NameValueMap Context, out HandlingCodeEnum HandlingCode)
        {
            if (BeforeOrAfter != EventTimingEnum.kBefore)
            {
                HandlingCode = HandlingCodeEnum.kEventHandled;
                return;
            }

            // kontrola zda v ramci kompozitni operace nejaka z nich neni zakazana
            try
            {
                // This lookup throws when the context lacks the key, which lands in the empty
                // catch and lets the change through.
                if (Context["InternalName"].ToString() == "CompositeChange")
                {
                    System.Collections.Generic.List<string> internalNamesInContext = new System.Collections.Generic.List<string>(Context["InternalNamesList"] as string[]);

                    if (internalNamesInContext.Contains("AMxBeginEditComponent"))
                    {
                        System.Console.WriteLine("Editace komponenty zrusena");
                        HandlingCode = HandlingCodeEnum.kEventCanceled;
                        return;
                    }
                }
            }
            catch
            {
            }

            HandlingCode = HandlingCodeEnum.kEventHandled;
        }






        /// <summary>
        /// The native double-click action is always cancelled. If several selected entities are
        /// game cells, the last one wins. When none is a cell, null is passed on and
        /// Occurrence_DoubleClick returns at once.
        /// </summary>
        private void UserInputEvents_OnDoubleClick(ObjectsEnumerator SelectedEntities, SelectionDeviceEnum SelectionDevice, MouseButtonEnum Button, ShiftStateEnum ShiftKeys, Point ModelPosition, Point2d ViewPosition, View View, NameValueMap AdditionalInfo, out HandlingCodeEnum HandlingCode)
        {
            // Zrus implementacni proceduru
            HandlingCode = HandlingCodeEnum.kEventCanceled;

            ComponentOccurrence occ = null;
            foreach (object selectedEntity in SelectedEntities)
            {
                // Cast<object>() flattens the two-dimensional grid so that Contains can search
                // every cell.
                if (selectedEntity is ComponentOccurrence && this.mineFields.Cast<object>().Contains(selectedEntity))
                {
                    occ = selectedEntity as ComponentOccurrence;
                }
            }

            this.Occurrence_DoubleClick(occ, ShiftKeys);
        }

        /// <summary>
        /// The modifier check uses exact equality, so only Ctrl on its own toggles a mark. Marked
        /// cells ignore plain double-clicks. A hidden cell is uncovered. An already uncovered cell
        /// uncovers its unmarked neighbours when enough marks surround it.
        /// </summary>
        private void Occurrence_DoubleClick(ComponentOccurrence occ, ShiftStateEnum ShiftKeys)
        {
            if (occ == null)
                return;

            if (ShiftKeys == ShiftStateEnum.kCtrlDown)
            {
                this.MarkOrUnmark(occ, ShiftKeys);
            }
            else
            {
                if (!this.IsMarked(occ))
                {
                    if (this.IsHidden(occ))
                    {
                        this.UncoverField(occ);
                    }
                    else
                    {
                        if (this.NeighboringCanBeUncovered(occ))
                            this.UncoverAllNeighboring(occ);
                    }
                }
            }

            // Runs after every handled click, including mark toggles, because a win depends only
            // on the hidden state of the non-mine cells.
            this.CheckGameFieldStatus();
        }

        /// <summary>
        /// Counts marked cells in the 3×3 block around the cell, skipping positions outside the
        /// grid. The clicked cell is counted too, but it cannot be marked, because marking only
        /// applies to hidden cells. Example: a cell of value 2 with marks at two neighbours gives 2
        /// == 2, so its neighbours may be uncovered.
        /// </summary>
        private bool NeighboringCanBeUncovered(ComponentOccurrence occ)
        {
            int col = this.GetColumn(occ);
            int row = this.GetRow(occ);
            int value = this.GetValue(occ);

            int markedNeighbours = 0;

            for (int c = col - 1; c <= col + 1; c++)
            {
                for (int r = row - 1; r <= row + 1; r++)
                {
                    if (r < 0 || c < 0 || r >= this.mineFields.GetLength(0) || c >= this.mineFields.GetLength(1))
                        continue;

                    if (this.IsMarked(this.mineFields[r, c]))
                        markedNeighbours++;
                }
            }

            return value == markedNeighbours;
        }

        /// <summary>
        /// Returns false as soon as any hidden cell holds a value other than 9. Mines may stay
        /// hidden or marked, so the game is won once every safe cell is open.
        /// </summary>
        private bool IsAllFieldUncovered()
        {
            foreach (ComponentOccurrence occ in this.mineFields)
            {
                if ( this.IsHidden(occ) && this.GetValue(occ)!=9)
                    return false;
            }

            return true;
        }

        /// <summary>
        /// Builds an identity matrix with a translation only: x = -c and y = r. For example, row 2,
        /// column 3 is placed at (-3, 2, 0), so rows run along +Y and columns along -X in one-unit
        /// steps.
        /// </summary>
        private Matrix InsertionMatrix(int r, int c)
        {
            Matrix m = tg.CreateMatrix();
            m.set_Cell(1, 4, -c);
            m.set_Cell(2, 4, r);

            return m;
        }

        /// <summary>
        /// Opens the cell file invisibly and returns its definition, whether it is an assembly or a
        /// part. Any other document type raises ArgumentException.
        /// </summary>
        private ComponentDefinition GetFieldComponentDefinition(string fileName)
        {
            Document doc = this.iApp.Documents.Open(fileName, false);
            if (doc.DocumentType == DocumentTypeEnum.kAssemblyDocumentObject)
            {
                return (doc as AssemblyDocument).ComponentDefinition as ComponentDefinition;
            }
            else if (doc.DocumentType == DocumentTypeEnum.kPartDocumentObject)
            {
                return (doc as PartDocument).ComponentDefinition as ComponentDefinition;
            }
            else
            {
                throw new ArgumentException("Uvedeny soubor nelze otevrit jako soucast nebo sestavu");
            }
        }


        /// <summary>
        /// Places the camera at (0,0,1) aimed at (0,1,0) with a diagonal up vector, so the board is
        /// seen at an angle in perspective. The fitted view is then saved as the home view.
        /// </summary>
        private void SetView()
        {
            double sqr2 = Math.Sqrt(2.0);

            this.iApp.ActiveView.Camera.Eye = this.tg.CreatePoint(0, 0, 1);
            this.iApp.ActiveView.Camera.Target = this.tg.CreatePoint(0, 1, 0);
            this.iApp.ActiveView.Camera.UpVector = this.tg.CreateUnitVector(0, sqr2, sqr2);

            this.iApp.ActiveView.Camera.Perspective = true;

            this.iApp.ActiveView.Camera.Fit();
            this.iApp.ActiveView.Camera.Apply();

            this.iApp.ActiveView.SetCurrentAsHome(true);
        }

        private void CheckGameFieldStatus()
        {
            // A game that was lost has gameOverMsg set, so it can never also be declared won.
            if (this.gameOverMsg == null && this.IsAllFieldUncovered())
                this.GameWin();
        }

        /// <summary>
        /// The cell is marked uncovered first. When a zero cell starts a flood through
        /// UncoverAllNeighboring, which calls back into this method, already uncovered cells fail
        /// the IsHidden test and the recursion ends.
        /// </summary>
        private void UncoverField(ComponentOccurrence occ)
        {
            this.SetHidden(occ, false);

            int value = this.GetValue(occ);

            // A value of 9 is handled as a mine and ends the game.
            if (value == 9)
            {
                this.GameOver(occ);
            }
            else
            {
                if (value == 0)
                {
                    // Horizontalni pole v podstate nemusim zobrazovat vubec
                    occ.Visible = false;
                    // Autodetekce tematu pod odkryvanym polem
                    this.UncoverAllNeighboring(occ);
                }
                else
                {
                    // Values 1 to 8 are shown by switching to the design view representation named
                    // after the digit, so the cell file must provide representations "1" through
                    // "8".
                    this.UncoverHintValue(occ, value);
                }
            }
        }

        /// <summary>
        /// Shows a number by switching to its design view representation inside a transaction. Any
        /// error aborts the transaction and is swallowed. The finally block updates the document
        /// and restores the screen flags in every case.
        /// </summary>
        private void UncoverHintValue(ComponentOccurrence occ, int val)
        {
            Transaction oTrans = this.iApp.TransactionManager.StartTransaction(this.GameAsm as _Document, "ShowHintValue");

            try
            {
                this.iApp.ScreenUpdating = false;
                this.iApp.SilentOperation = true;
                this.iApp.ActiveView.Visible = false;

                occ.SetDesignViewRepresentation(val.ToString());

                oTrans.End();
            }
            catch (Exception)
            {
                oTrans.Abort();
            }
            finally
            {
                this.iApp.ActiveDocument.Update();

                this.iApp.ScreenUpdating = true;
                this.iApp.SilentOperation = false;
                this.iApp.ActiveView.Visible = true;
            }
        }

        /// <summary>
        /// Uncovers the up to eight neighbours that are still hidden and not marked. Neighbours
        /// outside the grid throw IndexOutOfRangeException, which is caught for that position only.
        /// Uncovering a zero neighbour recurses back here, so a connected empty region opens in a
        /// single call.
        /// </summary>
        private void UncoverAllNeighboring(ComponentOccurrence occ)
        {
            Transaction oTrans = this.iApp.TransactionManager.StartTransaction(this.GameAsm as _Document, "UnhideAllNeighboring");

            try
            {
                this.iApp.ScreenUpdating = false;
                this.iApp.SilentOperation = true;
                this.iApp.ActiveView.Visible = false;

                int row = this.GetRow(occ);
                int col = this.GetColumn(occ);

                for (int r = row - 1; r <= row + 1; r++)
                {
                    for (int c = col - 1; c <= col + 1; c++)
                    {
                        if (c == col && r == row) continue;

                        try
                        {
                            // The gameOverMsg test stops further uncovering once a neighbour has
                            // turned out to be a mine. Skipping marked cells keeps the player's
                            // flags in place.
                            if (this.gameOverMsg == null && this.IsHidden(this.mineFields[r, c]) && !this.IsMarked(mineFields[r, c]))
                                this.UncoverField(this.mineFields[r, c]);
                        }
                        catch (IndexOutOfRangeException) { } // Hlidat presah pole
                    }
                }

                oTrans.End();
            }
            catch (Exception)
            {
                oTrans.Abort();
            }
            finally
            {
                this.iApp.ActiveDocument.Update();

                this.iApp.ScreenUpdating = true;
                this.iApp.SilentOperation = false;
                this.iApp.ActiveView.Visible = true;
            }
        }

        /// <summary>
        /// Only hidden cells can be marked. Each call flips both the "Mark"/"Base" design view and
        /// the marked attribute, so the two always change together.
        /// </summary>
        private void MarkOrUnmark(ComponentOccurrence occ, ShiftStateEnum ShiftKeys)
        {
            if (!this.IsHidden(occ))
                return;

            Transaction oTrans = this.iApp.TransactionManager.StartTransaction(this.GameAsm as _Document, "MarkOrUnmark");

            try
            {
                this.iApp.ScreenUpdating = false;
                this.iApp.SilentOperation = true;
                this.iApp.ActiveView.Visible = false;

                if (this.IsMarked(occ))
                {
                    occ.SetDesignViewRepresentation("Base");
                    this.SetMarked(occ, false);
                }
                else
                {
                    occ.SetDesignViewRepresentation("Mark");
                    this.SetMarked(occ, true);
                }

                oTrans.End();
            }
            catch (Exception)
            {
                oTrans.Abort();
            }
            finally
            {
                this.iApp.ScreenUpdating = true;
                this.iApp.SilentOperation = false;
                this.iApp.ActiveView.Visible = true;
            }
        }

        /// <summary>
        /// Shows a centred win message at the view's midpoint and then ends the game.
        /// </summary>
        private void GameWin()
        {
            this.gameWinMsg = new InventorMessage(this.GameAsm);
            this.gameWinMsg.Font = new System.Drawing.Font("Copperplate Gothic Bold", 90.0f, System.Drawing.FontStyle.Bold);


            this.gameWinMsg.Text = "!!! BINGHO !!!";
            this.gameWinMsg.textGraphics.HorizontalAlignment = HorizontalTextAlignmentEnum.kAlignTextCenter;
            this.gameWinMsg.textGraphics.VerticalAlignment = VerticalTextAlignmentEnum.kAlignTextMiddle;
            this.gameWinMsg.textGraphics.PutTextColor(0, 125, 255);

            this.gameWinMsg.Location2D = this.iApp.TransientGeometry.CreatePoint2d(this.iApp.ActiveView.Width / 2, this.iApp.ActiveView.Height / 2);

            this.EndGame();
        }
        /// <summary>
        /// Shows the clicked mine, then reveals the whole board in one transaction. Mines switch to
        /// the "Mine" view, zero cells are hidden, and the other cells show their numbers through
        /// UncoverHintValue, which starts its own nested transaction. The game-over message is
        /// created only after this transaction finishes, which also blocks any later win check.
        /// </summary>
        private void GameOver(ComponentOccurrence occ)
        {
            Transaction oTrans = this.iApp.TransactionManager.StartTransaction(this.GameAsm as _Document, "GameOver");

            try
            {
                this.iApp.ScreenUpdating = false;
                this.iApp.SilentOperation = true;
                this.iApp.ActiveView.Visible = false;

                occ.SetDesignViewRepresentation("Mine");

                // Odkryti zbytku minoveho pole
                foreach (ComponentOccurrence occI in this.mineFields)
                {
                    int value = this.GetValue(occI);

                    if (value == 9)
                        occI.SetDesignViewRepresentation("Mine");
                    else
                        if (value == 0)
                            occI.Visible = false;
                        else
                            this.UncoverHintValue(occI, this.GetValue(occI));
                }


                oTrans.End();
            }
            catch (Exception)
            {
                oTrans.Abort();
            }
            finally
            {
                this.iApp.ScreenUpdating = true;
                this.iApp.SilentOperation = false;
                this.iApp.ActiveView.Visible = true;
            }

            this.gameOverMsg = new InventorMessage(this.GameAsm);
            this.gameOverMsg.Font = new System.Drawing.Font("Copperplate Gothic Bold", 90.0f, System.Drawing.FontStyle.Bold);


            this.gameOverMsg.Text = "Game over";
            this.gameOverMsg.textGraphics.HorizontalAlignment = HorizontalTextAlignmentEnum.kAlignTextCenter;
            this.gameOverMsg.textGraphics.VerticalAlignment = VerticalTextAlignmentEnum.kAlignTextMiddle;
            this.gameOverMsg.Location2D = this.iApp.TransientGeometry.CreatePoint2d(this.iApp.ActiveView.Width / 2, this.iApp.ActiveView.Height / 2);

            this.EndGame();
        }


        /// <summary>
        /// Default setup: a 10×10 grid with 10 mines, using a fixed cell file path.
        /// </summary>
        private void BuildGameField(AssemblyDocument GameAsm)
        {
            ComponentDefinition fieldComponentDefinition = this.GetFieldComponentDefinition(@"C:\Dokumenty\CAD_DATA\Inventor_2012\Projekty\SOUCASTKY_2012\MineSweeper\Field.iam");
            int rows = 10;
            int columns = 10;
            int mines = 10;
            this.BuildGameField(GameAsm, fieldComponentDefinition, rows, columns, mines);
        }

        /// <summary>
        /// Builds the board in one transaction. It creates a new layout, deletes any earlier cell
        /// occurrences, then inserts and grounds one occurrence per cell. Each new cell starts
        /// hidden, unmarked and showing "Base". On failure the progress bar is closed, the
        /// transaction is aborted and the exception is rethrown to the caller.
        /// </summary>
        private void BuildGameField(AssemblyDocument GameAsm, ComponentDefinition fieldComponentDefinition, int rows, int columns, int mines)
        {
            Transaction oTrans = this.iApp.TransactionManager.StartTransaction(GameAsm as _Document, "Gamefield");
            ProgressBar oProgBar = null;

            try
            {
                this.iApp.ScreenUpdating = false;
                this.iApp.SilentOperation = true;
                this.iApp.ActiveView.Visible = false;

                this.gameField = new GameField(rows, columns, mines);

                // Vymaz stare instance "mines", kdyz existuji
                if (this.mineFields != null)
                {
                    foreach (ComponentOccurrence occ in this.mineFields)
                    {
                        occ.Delete();
                    }
                }

                // The array size comes from the generated field rather than from rows and columns,
                // so the grid always matches the layout the game uses.
                this.mineFields = new ComponentOccurrence[this.gameField.field.GetLength(0), this.gameField.field.GetLength(1)];

                // Start Progress Bar
                oProgBar = this.iApp.CreateProgressBar(true, rows * columns, Strings.ProgressBarTitle_CreateGameField, false);
                oProgBar.Message = Strings.ProgressBarTitle_CreateGameField;

                // Vytvoreni zobrazeni hraci plochy
                for (int i = 0; i < this.gameField.field.GetLength(0); i++)
                {
                    for (int j = 0; j < this.gameField.field.GetLength(1); j++)
                    {
                        // Inkrementuj Progress Bar
                        oProgBar.UpdateProgress();


                        // The same definition is reused for every cell; only the insertion matrix
                        // differs.
                        ComponentOccurrence occ = GameAsm.ComponentDefinition.Occurrences.AddByComponentDefinition(fieldComponentDefinition, this.InsertionMatrix(i, j));
                        
                        
                        occ.Grounded = true;
                        occ.SetDesignViewRepresentation("Base");

                        this.mineFields[i, j] = occ;
                        this.SetValue(occ, this.gameField.field[i, j]);
                        this.SetRow(occ, i);
                        this.SetColumn(occ, j);
                        this.SetHidden(occ, true);
                        this.SetMarked(occ, false);
                    }
                }

                // Zavri Progress Bar
                oProgBar.Close();

                oTrans.End();
            }
            catch (Exception)
            {
                if (oProgBar != null) oProgBar.Close();
                oTrans.Abort();
                throw;
            }
            finally
            {
                this.iApp.ActiveDocument.Update();

                this.iApp.ScreenUpdating = true;
                this.iApp.SilentOperation = false;
                this.iApp.ActiveView.Visible = true;
            }

            // Runs after the transaction and the screen flags are restored, so the fit applies to
            // the finished board.
            this.iApp.ActiveView.Camera.Perspective = true;
            this.iApp.ActiveView.Camera.Fit();
        }


        #region Otisky

        /// <summary>
        /// Writes an integer into the add-in's attribute set. The first attempt overwrites an
        /// existing attribute. If that fails, the set is looked up or created, and the attribute is
        /// added. The getters below expect the set and attribute to exist and throw otherwise.
        /// </summary>
        private void SetAttribute(ComponentOccurrence occ, string attName, int value)
        {
            try
            {
                occ.AttributeSets["RaldeRio.MineSweeper"][attName].Value = value;
            }
            catch (Exception)
            {
                AttributeSet oS;
                try
                {
                    oS = occ.AttributeSets["RaldeRio.MineSweeper"];
                }
                catch (Exception)
                {
                    oS = occ.AttributeSets.Add("RaldeRio.MineSweeper");
                }
                oS.Add(attName, ValueTypeEnum.kIntegerType, value);
            }
        }

        // Hodnota pole - pocet min v uzlu
        private void SetValue(ComponentOccurrence occ, int value)
        {
            this.SetAttribute(occ, "value", value);
        }
        /// <summary>
        /// Values 0 to 8 count the neighbouring mines; 9 marks the cell itself as a mine.
        /// </summary>
        private int GetValue(ComponentOccurrence occ)
        {
            return (int)occ.AttributeSets["RaldeRio.MineSweeper"]["value"].Value;
        }

        // Skrytost pole - Jak stavovy atribut hodnoty true/false tak muze byt ke hre i editovani nastroji
        private void SetHidden(ComponentOccurrence occ, bool value)
        {
            // Booleans are stored as 0/1 integers because attributes are written with the integer
            // type.
            this.SetAttribute(occ, "hidden", Convert.ToInt32(value));
        }
        private bool IsHidden(ComponentOccurrence occ)
        {
            return Convert.ToBoolean((int)occ.AttributeSets["RaldeRio.MineSweeper"]["hidden"].Value);
        }

        // Radek pole
        private void SetRow(ComponentOccurrence occ, int value)
        {
            // Row and column attributes let a clicked occurrence find its own position in
            // mineFields without searching the array.
            this.SetAttribute(occ, "row", value);
        }
        private int GetRow(ComponentOccurrence occ)
        {
            return (int)occ.AttributeSets["RaldeRio.MineSweeper"]["row"].Value;
        }

        // Sloupec pole
        private void SetColumn(ComponentOccurrence occ, int value)
        {
            this.SetAttribute(occ, "column", value);
        }
        private int GetColumn(ComponentOccurrence occ)
        {
            return (int)occ.AttributeSets["RaldeRio.MineSweeper"]["column"].Value;
        }

        //  Marked pole
        private void SetMarked(ComponentOccurrence occ, bool value)
        {
            // Stored separately from the design view so that game logic reads a value instead of
            // checking which view is active.
            this.SetAttribute(occ, "marked", Convert.ToInt32(value));
        }
        private bool IsMarked(ComponentOccurrence occ)
        {
            return Convert.ToBoolean((int)occ.AttributeSets["RaldeRio.MineSweeper"]["marked"].Value);
        }

        #endregion

    }

}
