/*
 * ConfigTab fills a tab with either a ConfigGrid built from a Configurator or a caller-supplied
 * ConfigControl, and exposes whichever it holds through IConfigControl, so callers can save or
 * restore any tab the same way. ConfigGrid edits the Configurator's properties in a PropertyGrid
 * and snapshots every item's value when it is built. Its Restore writes that snapshot back and
 * refreshes the grid without persisting anything.
 */
using System.Collections.Generic;
using System.Windows.Forms;
using System.ComponentModel;
using CommonTools.Configurator;

namespace CommonTools.Configurator
{
  public class ConfigTab : TabPage
  {
    private ConfigGrid cg;
    private IConfigControl cc;

    private ConfigTab(Configurator Config)
      : this(Config, Config.DisplayName)
    {
    }
    public ConfigTab(Configurator Config, string title)
    {
      cg = new ConfigGrid(Config);
      cg.Dock = DockStyle.Fill;
      this.Text = title;
      this.Controls.Add(cg);
      cc = cg;
    }

    public ConfigTab(ConfigControl cfgCtrl) : this(cfgCtrl, cfgCtrl.Config.DisplayName) { }
    public ConfigTab(ConfigControl cfgCtrl, string title)
    {
      cfgCtrl.Dock = DockStyle.Fill;
      this.Text = title;
      this.Controls.Add(cfgCtrl);
      cc = cfgCtrl;
    }
    
    /// <summary>
    /// Null for tabs built from a ConfigControl; configControl works for either kind of tab.
    /// </summary>
    public ConfigGrid configGrid { get { return cg; } }
    public IConfigControl configControl { get { return cc; } }
  }

  public class ConfigGrid : PropertyGrid, IConfigControl
  {
    private Configurator config;
    private Dictionary<string, object> values = new Dictionary<string, object>();

    public ConfigGrid(Configurator Config)
    {
      this.config = Config;
      foreach (ConfigItem ci in config.configItems)
      {
        this.values.Add(ci.Name, ci.Value);
      }
      this.SelectedObject = this.config;
    }

    public void Save()
    {
      this.config.Save();
    }

    public void Restore()
    {
      foreach (string key in values.Keys)
      {
        this.config.configItems.Item(key).Value = values[key];
      }
      // Reassigning SelectedObject makes the grid re-read the restored values.
      this.SelectedObject = this.config;
      this.Update();
    }
  }
}
