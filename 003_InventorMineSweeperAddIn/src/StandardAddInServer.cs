/*
 * Inventor add-in entry point: Activate registers a button definition and puts it on a new ribbon
 * panel, and every press of that button builds a new InventorMineSweeper on the application.
 * Deactivate unhooks the press handler and drops the references.
 */
using System;
using System.Runtime.InteropServices;
using Inventor;

namespace InventorMineSweeperAddIn
{
    /// <summary>
    /// The add-in that Inventor loads: a ribbon button that starts a new game.
    /// </summary>
    [Guid("6C3A9E52-41F7-4B0D-9E2A-7D15C8B3F604")]
    public class StandardAddInServer : ApplicationAddInServer
    {
        private Inventor.Application application;
        private ButtonDefinition newGameButton;

        public void Activate(ApplicationAddInSite addInSiteObject, bool firstTime)
        {
            this.application = addInSiteObject.Application;
            // The class's own Guid in braces and upper case, e.g. {6C3A9E52-...}, serves as client
            // id of the button and the panel.
            string clientId = this.GetType().GUID.ToString("B").ToUpperInvariant();

            this.newGameButton = this.application.CommandManager.ControlDefinitions.AddButtonDefinition("Miny", "InventorMineSweeper_NewGame",
                CommandTypesEnum.kNonShapeEditCmdType, clientId, "Nova hra Miny", "Nova hra Miny");
            this.newGameButton.OnExecute += this.NewGameButton_OnExecute;

            RibbonPanel panel = new AICommon.UIRibbons(this.application)[clientId].RibbonPanels.Add("Miny", "InventorMineSweeper_Panel", clientId);
            panel.CommandControls.AddButton(this.newGameButton, true);
        }

        private void NewGameButton_OnExecute(NameValueMap Context)
        {
            // The game object is not kept here; each press starts a game of its own.
            new InventorMineSweeper(this.application);
        }

        public void Deactivate()
        {
            this.newGameButton.OnExecute -= this.NewGameButton_OnExecute;
            this.newGameButton = null;
            this.application = null;
        }

        public void ExecuteCommand(int commandID)
        {
        }

        public object Automation
        {
            get { return null; }
        }
    }
}
