/*
 * Base WinForms user control for editing a Configurator. Subclasses override the two copy methods.
 * Save pushes control values into the config items and then persists them through the
 * Configurator. Restore only reloads the controls from the items and does not touch storage.
 */
using System;
using System.Windows.Forms;

namespace CommonTools.Configurator
{
	public interface IConfigControl
	{
		void Save();
		void Restore();
	}
	public class ConfigControl : UserControl, IConfigControl
	{
		private Configurator config;
		[Obsolete("Metoda pro zobrazeni v Design modu")]
		public ConfigControl()
		{
		}
		public ConfigControl(Configurator Config)
		{
			this.config = Config;
		}
		public virtual void setValuesFromConfigItemsToControls()
		{
		}
		public virtual void setValuesFromControlsToConfigItems()
		{
		}

		public Configurator Config { get { return this.config; } }

		public virtual void Save()
		{
			setValuesFromControlsToConfigItems();
			this.config.Save();
		}
		public virtual void Restore()
		{
			setValuesFromConfigItemsToControls();
		}
	}
}
