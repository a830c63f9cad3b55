/*
 * xUnit tests of the configurators: FileConfig sections in one XML file, defaults from
 * [DefaultValue] properties, RegConfig in the current user's registry, and the grid, tab and
 * control views that restore and save a configurator. Every check reopens the store with a fresh
 * configurator, so it sees only what was saved.
 */
using System;
using System.ComponentModel;
using System.IO;
using System.Xml;
using CommonTools.Configurator;
using Microsoft.Win32;
using Xunit;

namespace CommonTools.Tests
{
	/// <summary>
	/// Typed configurator on section "App"; the tests expect a new instance to hold items for Port
	/// and User, taken from the defaults where the file lacks them.
	/// </summary>
	public class AppConfig : FileConfig
	{
		public AppConfig(string fileName) : base(fileName, "App") { }

		/// <summary>
		/// Convert.ToInt32 is needed because the item holds the int default 5 when filled in, but
		/// the string "5" once read back from the file.
		/// </summary>
		[DefaultValue(5)]
		public int Port { get { return Convert.ToInt32(configItems.Item("Port").Value); } set { configItems.Item("Port").Value = value; } }

		[DefaultValue("guest")]
		public string User { get { return (string)configItems.Item("User").Value; } set { configItems.Item("User").Value = value; } }
	}

	/// <summary>
	/// Records the order of its two transfer calls and sets User to "fromControl", so a save shows
	/// in the file.
	/// </summary>
	public class RecordingControl : ConfigControl
	{
		public string calls = "";
		public RecordingControl(Configurator.Configurator config) : base(config) { }
		public override void setValuesFromConfigItemsToControls() { calls += "toControls;"; }
		public override void setValuesFromControlsToConfigItems()
		{
			calls += "toItems;";
			Config.configItems.Item("User").Value = "fromControl";
		}
	}

	public class ConfiguratorTests
	{
		static string NewFile()
		{
			// A new GUID-named folder per call keeps tests from sharing a file; the folder does
			// not exist yet, so the tests rely on the config classes creating it.
			return Path.Combine(Path.GetTempPath(), "CommonToolsTests", Guid.NewGuid().ToString(), "app.config");
		}

		[Fact]
		public void FileConfig_SavesAndLoadsItemsOfItsSectionOnly()
		{
			string file = NewFile();
			FileConfig one = new FileConfig(file, "Root/One");
			one.configItems.Add(new ConfigItem("Color", "red"));
			one.configItems.Add(new ConfigItem("Empty"));
			one.Save();
			// Written with a backslash and read with slashes; Section shows both become the
			// //Root//Two form.
			FileConfig two = new FileConfig(file, "Root\\Two");
			two.configItems.Add(new ConfigItem("Color", "blue"));
			two.Save();

			Assert.Equal("red", new FileConfig(file, "Root/One").configItems.Item("Color").Value);
			Assert.Equal("", new FileConfig(file, "Root/One").configItems.Item("Empty").Value);
			Assert.Equal("blue", new FileConfig(file, "Root/Two").configItems.Item("Color").Value);
			Assert.Equal("//Root//Two", two.Section);
		}

		[Fact]
		public void FileConfig_KeepsWhatOtherInstancesAndSubsectionsSaved()
		{
			string file = NewFile();
			// Both instances load before either saves, and Main is the parent section of
			// Main/Window, so each save has to keep what the other wrote.
			FileConfig window = new FileConfig(file, "Main/Window");
			FileConfig main = new FileConfig(file, "Main");
			window.configItems.Add(new ConfigItem("width", "800"));
			window.Save();
			main.configItems.Add(new ConfigItem("title", "demo"));
			main.Save();

			Assert.Equal("800", new FileConfig(file, "Main/Window").configItems.Item("width").Value);
			Assert.Equal("demo", new FileConfig(file, "Main").configItems.Item("title").Value);
		}

		[Fact]
		public void FileConfig_NewFileGetsEmptyAppSettings()
		{
			string file = NewFile();
			FileConfig cfg = new FileConfig(file, "");
			Assert.Empty(cfg.configItems);
			XmlDocument doc = new XmlDocument();
			doc.Load(file);
			Assert.Equal(0, doc.SelectSingleNode("/configuration/appSettings").ChildNodes.Count);
		}

		[Fact]
		public void InitAllSettings_AddsMissingDefaultsAndKeepsLoadedValues()
		{
			string file = NewFile();
			FileConfig plain = new FileConfig(file, "App");
			plain.configItems.Add(new ConfigItem("User", "admin"));
			plain.Save();

			// The file already holds User, so only Port is filled from its default, and Save then
			// writes that default too.
			AppConfig cfg = new AppConfig(file);
			Assert.Equal(5, cfg.Port);
			Assert.Equal("admin", cfg.User);
			Assert.Equal("AppConfig", cfg.DisplayName);
			cfg.Save();
			Assert.Equal("5", new FileConfig(file, "App").configItems.Item("Port").Value);
		}

		[Fact]
		public void RegConfig_SavesAndLoadsUnderCurrentUser()
		{
			// A GUID key per run, stored under SOFTWARE of the current user, which the finally
			// block deletes.
			string key = "CommonToolsTests\\" + Guid.NewGuid();
			RegConfig cfg = new RegConfig(ConfigRegistryRoot.CRR_HKeyCurrentUser, key);
			cfg.configItems.Add(new ConfigItem("Size", 42));
			cfg.configItems.Add(new ConfigItem("Empty"));
			cfg.Save();
			try
			{
				Assert.Equal("42", new RegConfig(ConfigRegistryRoot.CRR_HKeyCurrentUser, key).configItems.Item("Size").Value);
			}
			finally
			{
				Registry.CurrentUser.DeleteSubKeyTree(@"SOFTWARE\" + key);
			}
		}

		[Fact]
		public void ConfigGrid_RestorePutsBackValuesAndSaveWritesStore()
		{
			string file = NewFile();
			AppConfig cfg = new AppConfig(file);
			ConfigGrid grid = new ConfigGrid(cfg);
			Assert.Same(cfg, grid.SelectedObject);
			cfg.User = "changed";
			grid.Restore();
			Assert.Equal("guest", cfg.User);

			cfg.Port = 8;
			grid.Save();
			Assert.Equal(8, new AppConfig(file).Port);
			new ConfigGrid(new FileConfig(file, "Other"));
		}

		[Fact]
		public void ConfigTab_HoldsGridOrGivenControl()
		{
			AppConfig cfg = new AppConfig(NewFile());
			ConfigTab gridTab = new ConfigTab(cfg, "Settings");
			Assert.Equal("Settings", gridTab.Text);
			Assert.Same(gridTab.configGrid, gridTab.configControl);
			Assert.True(gridTab.Controls.Contains(gridTab.configGrid));

			RecordingControl ctrl = new RecordingControl(cfg);
			ConfigTab ctrlTab = new ConfigTab(ctrl);
			// Without a title the tab takes the configurator's DisplayName, here the type name.
			Assert.Equal("AppConfig", ctrlTab.Text);
			Assert.Same(ctrl, ctrlTab.configControl);
			Assert.True(ctrlTab.Controls.Contains(ctrl));
		}

		[Fact]
		public void ConfigControl_SaveTakesValuesFromControlsAndRestoreGivesThemBack()
		{
			string file = NewFile();
			RecordingControl ctrl = new RecordingControl(new AppConfig(file));
			ctrl.Save();
			Assert.Equal("fromControl", new AppConfig(file).User);
			ctrl.Restore();
			// Save moved control values into the items before writing, and Restore moved the items
			// back into the controls, in that order.
			Assert.Equal("toItems;toControls;", ctrl.calls);
		}
	}
}
