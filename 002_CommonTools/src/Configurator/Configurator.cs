using System;
using System.ComponentModel;
using System.Reflection;

namespace CommonTools.Configurator
{
	/// <summary>
	/// Base of configurators: holds the loaded items, the store loads and saves them
	/// </summary>
	public abstract class Configurator
	{
		/// <summary>
		/// Loaded items
		/// </summary>
		protected ConfigItems mCI = new ConfigItems();
		/// <summary>
		/// Loaded items
		/// </summary>
		[Browsable(false)]
		public ConfigItems configItems { get { return mCI; } }
		/// <summary>
		/// Title of the configurator (tab text in ConfigTab)
		/// </summary>
		[Browsable(false)]
		public virtual string DisplayName { get { return GetType().Name; } }
		/// <summary>
		/// Separator of section path in the store
		/// </summary>
		[Browsable(false)]
		public abstract string SectionPathSeparator { get; }
		/// <summary>
		/// Loads items from the store
		/// </summary>
		public abstract void Load();
		/// <summary>
		/// Saves items to the store
		/// </summary>
		public abstract void Save();
		/// <summary>
		/// Adds an item holding the default for each setting ([DefaultValue] public property) which was not loaded
		/// </summary>
		protected void InitAllSettings()
		{
			foreach (PropertyInfo pi in GetType().GetProperties())
			{
				DefaultValueAttribute dv = Attribute.GetCustomAttribute(pi, typeof(DefaultValueAttribute)) as DefaultValueAttribute;
				if (dv != null && mCI.Item(pi.Name) == null)
					mCI.Add(new ConfigItem(pi.Name, dv.Value));
			}
		}
	}
}
