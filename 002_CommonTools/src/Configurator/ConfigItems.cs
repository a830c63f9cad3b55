using System.Collections.Generic;
using System.Linq;
using System.Collections;

namespace CommonTools.Configurator
{
	/// <summary>
	/// Collection of ConfigItem objets 
	/// </summary>
	public class ConfigItems : DictionaryBase
	{
		/// <summary>
		/// Add new Item to Collection
		/// </summary>
		/// <param name="item">item to be added (ConfigItem)</param>
		public void Add(ConfigItem item)
		{
			Dictionary.Add(item.Name, item);
		}
		/// <summary>
		/// Removes object from collection
		/// </summary>
		/// <param name="item">object to be removed (ConfigItem object)</param>
		public void Remove(ConfigItem item)
		{
			Dictionary.Remove(item.Name);
		}
		/// <summary>
		/// Removes item from collection
		/// </summary>
		/// <param name="name">name of item to be removed (string)</param>
		public void Remove(string name)
		{
			Dictionary.Remove(name);
		}
		/// <summary>
		/// returns Enumerator for Dictionary
		/// </summary>
		/// <returns></returns>
		public IEnumerator GetEnumerator()
		{
			return Dictionary.Values.GetEnumerator();
		}
		/// <summary>
		/// Gets Value in Collection according to name (" :) Collection Class Indexer) )
		/// </summary>
		public ConfigItem Item(string name)
		{
			return Dictionary[name] as ConfigItem;
		}
	}
}
