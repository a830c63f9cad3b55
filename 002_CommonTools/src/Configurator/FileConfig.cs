/*
 * Keeps configuration items as add elements, each with key and value attributes, under a section
 * path inside appSettings of an XML file, and creates the file and the section when they are
 * missing. The constructor fixes the file and the section, then loads. Load and Save each drop the
 * cached document so it is re-read from disk. The ConfigSection property loads the document on
 * demand, creates missing section elements and writes the file back on every access.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Xml;
using System.ComponentModel;
using System.Windows.Forms;
using System.IO;

namespace CommonTools.Configurator
{
	/// <summary>
	/// Configurator for FileConfig
	/// </summary>
	public class FileConfig : Configurator
	{
		/// <summary>
		/// Cached document shared by ConfigSection and Save; null means the next ConfigSection
		/// access reloads it from ConfigFile.
		/// </summary>
		private XmlDocument xCfgDoc;
		private string strSection;
		private string cfgFileName;
		/// <summary>
		/// Zústává kvůli zpětné kompatibilitě pouze separátor '/\'
		/// </summary>
		public override string SectionPathSeparator { get { return "//"; } }
		/// <summary>
		/// Property represents name of section in config file
		/// </summary>
		public string Section
		{
			get { return strSection; }
		}
		private void setSection(string SectionName)
		{
			// Both slash kinds split the name and empty parts are dropped, so a\b/c becomes
			// //a//b//c, a chain of descendant steps appended to //appSettings in the query. An
			// empty name gives an empty section, which is appSettings itself.
			string[] aSection = SectionName.Split("/\\".ToCharArray(), StringSplitOptions.RemoveEmptyEntries);
			strSection = "";
			StringBuilder sb = new StringBuilder();
			foreach (String sec in aSection)
			{
				sb.Append(SectionPathSeparator);
				sb.Append(sec);
			}
			strSection = sb.ToString();
		}
		private XmlNode ConfigSection
		{
			get
			{
				setCfgDoc();
				XmlNode nRet = null;
				try
				{
					nRet = xCfgDoc.SelectSingleNode("//appSettings" + Section);
					// When the path is not found, one element per path part is nested under the
					// first appSettings element, so the next query finds it.
					if (nRet == null)
					{
						nRet = xCfgDoc.SelectSingleNode("//appSettings");
						foreach (String sNode in Section.Split("/\\".ToCharArray(), StringSplitOptions.RemoveEmptyEntries))
						{
							nRet = nRet.AppendChild(xCfgDoc.CreateElement(sNode));
						}
					}
					xCfgDoc.Save(ConfigFile);
				}
				catch (Exception ex)
				{
					throw new ApplicationException("Create ConfigSection failed", ex);
				}
				return nRet;
			}
		}
		private void setCfgDoc()
		{
			if (xCfgDoc == null)
			{
				xCfgDoc = new XmlDocument();
				xCfgDoc.XmlResolver = null;
				xCfgDoc.Load(ConfigFile);
			}
		}
		/// <summary>
		/// Method of Configurator infterface.
		/// </summary>
		public override void Load()
		{
			mCI.Clear();
			xCfgDoc = null;
			foreach (XmlNode nAdd in ConfigSection.SelectNodes("add"))
			{
				mCI.Add(new ConfigItem(nAdd.Attributes["key"].Value, nAdd.Attributes["value"].Value));
			}
		}
		/// <summary>
		/// Method of Configurator infterface.
		/// </summary>
		public override void Save()
		{
			xCfgDoc = null;
			XmlDocument doc = ConfigSection.OwnerDocument;
			// Copied to a list first so that removing nodes does not disturb the node list being
			// enumerated.
			ConfigSection.SelectNodes("add").Cast<XmlNode>().ToList().ForEach(nAdd => nAdd.ParentNode.RemoveChild(nAdd));
			XmlElement xeAdd;
			XmlAttribute xaKey;
			XmlAttribute xaValue;
			foreach (ConfigItem ci in mCI)
			{
				xeAdd = doc.CreateElement("add");
				xaKey = doc.CreateAttribute("key");
				xaKey.Value = ci.Name;
				xeAdd.Attributes.Append(xaKey);
				xaValue = doc.CreateAttribute("value");
				// Convert.ToString turns a null value into an empty string.
				xaValue.Value = Convert.ToString(ci.Value);
				xeAdd.Attributes.Append(xaValue);
				// Each ConfigSection access re-queries the node and rewrites the file, but it
				// returns a node of the same cached document, so every append reaches doc.
				ConfigSection.AppendChild(xeAdd);
			}
			doc.Save(ConfigFile);
		}
		/// <summary>
		/// Name of configuration file
		/// </summary>
		[ReadOnly(true)]
		public string ConfigFile
		{
			get
			{
				// An empty or null name falls back to the per-user default path and makes sure
				// that file exists.
				if (cfgFileName == "" | cfgFileName == null)
				{
					cfgFileName = defaultConfigFileName();
					checkOrCreateConfigFile();
				}
				return cfgFileName;
			}
			set
			{
				cfgFileName = value;
				checkOrCreateConfigFile();
			}
		}
		private static string defaultConfigFileName()
		{
			// Yields ApplicationData\CompanyName\ProductName\ProductName.config, with the product
			// name used for both the folder and the file.
			return string.Format("{0}{3}{1}{3}{2}{3}{2}.config", Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.CompanyName, Application.ProductName, Path.DirectorySeparatorChar);
		}
		private void checkOrCreateConfigFile()
		{
			if (!File.Exists(cfgFileName))
			{
				List<string> strings = new List<string>();
				strings.Add("<?xml version=\"1.0\" encoding=\"utf-8\" ?>");
				strings.Add("<configuration>");
				strings.Add("<appSettings>");
				strings.Add("</appSettings>");
				strings.Add("</configuration>");

				try
				{
					Directory.CreateDirectory(Path.GetDirectoryName(cfgFileName));
					File.WriteAllLines(cfgFileName, strings.ToArray());
				}
				catch (Exception)
				{
					throw;
				}
			}
		}
		/// <summary>
		/// Constructor of Class (INTERNALY ONLY) 
		/// </summary>
		public FileConfig() : this("") { }
		/// <summary>
		/// Constructor of Class (INTERNALY ONLY)
		/// </summary>
		/// <param name="SectionName">Name of section for loading</param>
		public FileConfig(string SectionName) : this(defaultConfigFileName(), SectionName) { }
		/// <summary>
		/// Constructor of the class. 
		/// </summary>
		/// <param name="FileName">full name of file</param>
		/// <param name="SectionName">name of appSettings section for loading</param>
		public FileConfig(string FileName, string SectionName)
		{
			cfgFileName = FileName;
			// The file must exist and the section must be set before Load, because ConfigSection
			// loads the document and builds its query from Section. A load failure is shown in a
			// message box and rethrown, so InitAllSettings runs only after a successful load.
			checkOrCreateConfigFile();
			setSection(SectionName);
			try
			{
				Load();
			}
			catch (Exception ex)
			{
				MessageBox.Show(ex.ToString());
				throw;
			}
			InitAllSettings();
		}
	}
}
