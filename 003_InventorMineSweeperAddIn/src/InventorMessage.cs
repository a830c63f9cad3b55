/*
 * Shows one line of text over an assembly's view: the constructor adds a client graphics set with
 * a single text node, and each setter copies its value into that text and refreshes the active
 * view so the change appears at once.
 */
using System;
using Inventor;

namespace InventorMineSweeperAddIn
{
    /// <summary>
    /// Text shown over the view of an assembly, drawn as the document's client graphics.
    /// </summary>
    public class InventorMessage
    {
        private Inventor.Application iApp;
        private TextGraphics text;
        private System.Drawing.Font font;
        private Point2d location2D;

        public InventorMessage(AssemblyDocument doc)
        {
            this.iApp = doc.Parent;
            // A new GUID in the id means no two instances share one client graphics id.
            ClientGraphics graphics = doc.ComponentDefinition.ClientGraphicsCollection.Add("InventorMessage" + Guid.NewGuid().ToString("N"));
            this.text = graphics.AddNode(1).AddTextGraphics();
        }

        public TextGraphics textGraphics { get { return this.text; } }

        public string Text
        {
            get { return this.text.Text; }
            set
            {
                this.text.Text = value;
                this.iApp.ActiveView.Update();
            }
        }

        public System.Drawing.Font Font
        {
            get { return this.font; }
            set
            {
                // Only the name, size, bold and italic are passed on to the text; other font
                // settings are dropped.
                this.font = value;
                this.text.Font = value.Name;
                this.text.FontSize = value.Size;
                this.text.Bold = value.Bold;
                this.text.Italic = value.Italic;
                this.iApp.ActiveView.Update();
            }
        }

        // Bod pohledu, kde text stoji
        public Point2d Location2D
        {
            get { return this.location2D; }
            set
            {
                this.location2D = value;
                // The text's model origin is anchored to the given view point, measured from the
                // view's top-left corner.
                this.text.SetViewSpaceAnchor(this.iApp.TransientGeometry.CreatePoint(0, 0, 0), value, ViewLayoutEnum.kTopLeftViewCorner);
                this.iApp.ActiveView.Update();
            }
        }
    }
}
