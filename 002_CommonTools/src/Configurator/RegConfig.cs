using System;
using System.Linq;
using Microsoft.Win32;
using System.Windows.Forms;
using System.ComponentModel;

namespace CommonTools.Configurator
{
	/// <summary>
	/// Root to config in registry after SOFTWARE location
	/// </summary>
	public enum ConfigRegistryRoot
	{
		/// <summary>
		/// Location for all Users configuration
		/// </summary>
		CRR_HKeyLocalMachine = 0,
		/// <summary>
		/// Location for per User Configuration
		/// </summary>
		CRR_HKeyCurrentUser  = 1
	}
	/// <summary>
	/// Configurator for Registry
	/// </summary>
	public class RegConfig : Configurator
	{
		private ConfigRegistryRoot mRegRoot; 
		private string _regSubKey;
		/// <summary>
		/// Property represents location in registry after SOFTWARE folder
		/// </summary>
		[ReadOnly(true)]
		private string regSubKey { get { return _regSubKey; } set{_regSubKey = value;} }
		/// <summary>
		/// Constructor of Class (INTERNALY ONLY) 
		/// </summary>
		public RegConfig() : this(ConfigRegistryRoot.CRR_HKeyCurrentUser,Application.CompanyName + "\\" + Application.ProductName){}
		/// <summary>
		/// Constructor of Class (INTERNALY ONLY)
		/// </summary>
		/// <param name="SectionName">Name in registry for loading</param>
		public RegConfig(string SectionName) : this(ConfigRegistryRoot.CRR_HKeyCurrentUser, String.Format("{0}\\{1}\\{2}", Application.CompanyName, Application.ProductName,SectionName)) { }
		/// <summary>
		/// Constructor of the class. 
		/// </summary>
		/// <param name="regRoot">Root location in registry</param>
		/// <param name="subKey">Name of subkey after SOFTWARE folder</param>
		public RegConfig(ConfigRegistryRoot regRoot, string subKey)
		{
			regSubKey = subKey;
			mRegRoot = regRoot;
			try
			{
				Load();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
			}
			InitAllSettings();
		}
		/// <summary>
		/// overriden SectionPathSeparator
		/// </summary>
		public override string SectionPathSeparator { get { return "\\"; } }
		/// <summary>
		/// Overriden Load - loads configuration from Windows registry
		/// </summary>
		public override void Load()
		{
			mCI.Clear();

			RegistryKey rkConfig;
			if (mRegRoot == ConfigRegistryRoot.CRR_HKeyCurrentUser)
				rkConfig = Registry.CurrentUser.OpenSubKey(@"SOFTWARE\" + regSubKey);
			else
				rkConfig = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\" + regSubKey);
			if (rkConfig == null)
				rkConfig = createConfigRegKey();
			foreach (string s in rkConfig.GetValueNames())
			{
				mCI.Add(new ConfigItem(s,rkConfig.GetValue(s)));
			}
			rkConfig.Close();
		}
		/// <summary>
		/// Overriden Save - saves configuration to Windows registry
		/// </summary>
		public override void Save()
		{
			RegistryKey rkConfig;
			if (mRegRoot == ConfigRegistryRoot.CRR_HKeyCurrentUser)
				rkConfig = Registry.CurrentUser.OpenSubKey(@"SOFTWARE\" + regSubKey,true);
			else
				rkConfig = Registry.LocalMachine.OpenSubKey(@"SOFTWARE\" + regSubKey,true);
			if (rkConfig == null)
				rkConfig = createConfigRegKey();
			else
			{
				foreach (string s in rkConfig.GetValueNames())
				{
					rkConfig.DeleteValue(s);
				}
			}
			try
			{
				foreach (ConfigItem s in mCI)
				{
					rkConfig.SetValue(s.Name, Convert.ToString(s.Value));
				}
			}
			finally
			{
				rkConfig.Close();
			}
		}
		private RegistryKey createConfigRegKey()
		{
			RegistryKey RetVal;
			if (mRegRoot == ConfigRegistryRoot.CRR_HKeyCurrentUser)
				RetVal = Registry.CurrentUser.CreateSubKey(@"SOFTWARE\" + regSubKey);
			else
				RetVal = Registry.LocalMachine.CreateSubKey(@"SOFTWARE\" + regSubKey);
			return RetVal;
		}
	}
}
