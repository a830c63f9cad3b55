/*
 * Hooks the game into Inventor's events: InitProcedures subscribes close, document-change and
 * double-click handlers and sets the view, and EndGame removes those same three so a finished game
 * ignores them.
 */
using Inventor;

namespace InventorMineSweeperAddIn
{
    public partial class InventorMineSweeper
    {
        private void InitProcedures(Inventor.Application iApp)
        {
            this.GameAsm.DocumentEvents.OnClose += this.GameAsm_OnClose;
            iApp.ApplicationEvents.OnDocumentChange += this.ApplicationEvents_OnDocumentChange;
            iApp.CommandManager.UserInputEvents.OnDoubleClick += this.UserInputEvents_OnDoubleClick;

            this.SetView();
        }

        // Hra skoncila: udalosti se dale neobsluhuji
        private void EndGame()
        {
            // EndGame reads the application from the iApp field, so that field must hold the one
            // passed to InitProcedures.
            this.GameAsm.DocumentEvents.OnClose -= this.GameAsm_OnClose;
            this.iApp.ApplicationEvents.OnDocumentChange -= this.ApplicationEvents_OnDocumentChange;
            this.iApp.CommandManager.UserInputEvents.OnDoubleClick -= this.UserInputEvents_OnDoubleClick;
        }
    }
}
