// Stand-in for Autodesk Inventor's API (not the real one): occurrences of an assembly, their attributes,
// and the client graphics drawn over a document.
using System;
using System.Collections.Generic;

namespace Inventor
{
	public class ComponentOccurrences : InventorCollection<ComponentOccurrence>
	{
		public ComponentOccurrence AddByComponentDefinition(ComponentDefinition ComponentDefinition, Matrix Position)
		{
			return Added(new ComponentOccurrence(this, ComponentDefinition, Position));
		}

		internal void Remove(ComponentOccurrence occurrence) { items.Remove(occurrence); }
	}

	public class ComponentOccurrence
	{
		private readonly ComponentOccurrences parent;

		internal ComponentOccurrence(ComponentOccurrences parent, ComponentDefinition definition, Matrix position)
		{
			this.parent = parent;
			// The definition argument is not kept in this stub, so an occurrence has no
			// Definition, unlike Inventor's.
			Transformation = position;
			Visible = true;
			AttributeSets = new AttributeSets();
		}

		public Matrix Transformation { get; set; }
		public bool Visible { get; set; }
		public bool Grounded { get; set; }
		public string ActiveDesignViewRepresentation { get; private set; }
		public AttributeSets AttributeSets { get; private set; }

		public void SetDesignViewRepresentation(string Representation, bool Associative = false)
		{
			// Any name is just stored here; nothing is looked up in the component or applied,
			// unlike Inventor, which switches to the named representation.
			ActiveDesignViewRepresentation = Representation;
		}

		public void Delete() { parent.Remove(this); }
	}

	public enum ValueTypeEnum
	{
		kIntegerType = 14593
	}

	public class AttributeSets : InventorCollection<AttributeSet>
	{
		public AttributeSet this[string Name] { get { return Find(s => s.Name == Name, Name); } }

		public AttributeSet Add(string AttributeSetName, bool CopyWithOwner = false)
		{
			return Added(new AttributeSet(AttributeSetName));
		}
	}

	public class AttributeSet : InventorCollection<Attribute>
	{
		internal AttributeSet(string name) { Name = name; }

		public string Name { get; private set; }

		public Attribute this[string Name] { get { return Find(a => a.Name == Name, Name); } }

		public Attribute Add(string AttributeName, ValueTypeEnum ValueType, object Value)
		{
			// The value type is ignored in this stub and the object is stored as passed.
			return Added(new Attribute { Name = AttributeName, Value = Value });
		}
	}

	public class Attribute
	{
		public string Name { get; internal set; }
		public object Value { get; set; }
	}

	/// <summary>
	/// Graphics that an add-in draws over the document; the host prints their texts.
	/// </summary>
	public class ClientGraphicsCollection : InventorCollection<ClientGraphics>
	{
		public ClientGraphics Add(string ClientId)
		{
			if (items.Exists(g => g.ClientId == ClientId))
				throw new ArgumentException("Client graphics " + ClientId + " exist already");
			return Added(new ClientGraphics(ClientId));
		}
	}

	public class ClientGraphics : InventorCollection<GraphicsNode>
	{
		internal ClientGraphics(string clientId) { ClientId = clientId; }

		public string ClientId { get; private set; }

		public GraphicsNode AddNode(int ID)
		{
			return Added(new GraphicsNode());
		}
	}

	public class GraphicsNode : InventorCollection<TextGraphics>
	{
		public TextGraphics AddTextGraphics()
		{
			return Added(new TextGraphics());
		}
	}

	public enum HorizontalTextAlignmentEnum { kAlignTextCenter = 19970 }
	public enum VerticalTextAlignmentEnum { kAlignTextMiddle = 25346 }
	public enum ViewLayoutEnum { kTopLeftViewCorner = 53761 }

	public class TextGraphics
	{
		public string Text { get; set; }
		public string Font { get; set; }
		public double FontSize { get; set; }
		public bool Bold { get; set; }
		public bool Italic { get; set; }
		public HorizontalTextAlignmentEnum HorizontalAlignment { get; set; }
		public VerticalTextAlignmentEnum VerticalAlignment { get; set; }

		// Nothing is rendered: the colour and the place of the text are not kept
		public void PutTextColor(byte Red, byte Green, byte Blue) { }
		public void SetViewSpaceAnchor(Point AnchorPoint, Point2d ViewSpaceAnchorPoint, ViewLayoutEnum ViewSpaceAnchorPosition) { }
	}
}
