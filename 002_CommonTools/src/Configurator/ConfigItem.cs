using System;

namespace CommonTools.Configurator
{
	/// <summary>
	/// Class represents an item in a configuration (by now it could be only key/value struct)
	/// </summary>
	public class ConfigItem
	{
		private string mName;
		private object mValue;
		/// <summary>
		/// Default Constructor. 
		/// </summary>
		public ConfigItem() { }
		/// <summary>
		/// Constructor of ConfigItem Class. Value is Empty!
		/// </summary>
		/// <param name="name">Name of an item</param>
		public ConfigItem(string name)
		{
			mName = name;
		}
		/// <summary>
		///  Constructor of ConfigItem Class.
		/// </summary>
		/// <param name="name">Name of an item</param>
		/// <param name="value">value of an item</param>
		public ConfigItem(string name, object value)
		{
			mName = name;
			mValue = value;
		}
		/// <summary>
		/// Property represents a name of an item
		/// </summary>
		public string Name { get { return mName; } }
		/// <summary>
		/// Property represents a value of an item
		/// </summary>
		public object Value { get { return mValue; } set { mValue = value; } }
		/// <summary>
		/// Primitive overriden ToString
		/// </summary>
		/// <returns>string representation of ConfigItem</returns>
		public override string ToString()
		{
			return String.Format("{0} = {1}", mName, mValue);
		}
	}
}
