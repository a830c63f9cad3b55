/*
 * Command-line example of the library: it prints the items loaded from one section of an XML
 * config file, adds or updates one key from a key=value argument and saves the section, encrypts
 * and decrypts a text with RSA, and writes one Info line to a log file.
 */
using System;
using CommonTools.Configurator;

namespace CommonTools.Example
{
	/// <summary>
	/// Log of the example
	/// </summary>
	class ExampleLog : LogBase
	{
		public ExampleLog(string logFile) : base(logFile, LoggingLevelEnum.Debug, "CommonTools example", false) { }
	}

	/// <summary>
	/// Settings in an XML file by section, RSA text and a log file
	/// </summary>
	static class Program
	{
		static int Main(string[] args)
		{
			if (args.Length != 5)
			{
				Console.WriteLine("usage: CommonTools.Example.exe <config file> <section> <key=value> <text> <log file>");
				return 1;
			}
			FileConfig cfg = new FileConfig(args[0], args[1]);
			foreach (ConfigItem ci in cfg.configItems)
				Console.WriteLine(ci);
			// A count of 2 cuts only at the first '=', so "path=a=b" gives the key "path" and the
			// value "a=b".
			string[] keyValue = args[2].Split(new char[] { '=' }, 2);
			if (cfg.configItems.Item(keyValue[0]) == null)
				cfg.configItems.Add(new ConfigItem(keyValue[0], keyValue[1]));
			else
				cfg.configItems.Item(keyValue[0]).Value = keyValue[1];
			cfg.Save();
			Console.WriteLine("saved: " + args[2]);

			CryptoRSA rsa = new CryptoRSA();
			string cipher = rsa.EncryptRSA(args[3]);
			Console.WriteLine("cipher: " + cipher);
			Console.WriteLine("text: " + rsa.DecryptRSA(cipher));

			new ExampleLog(args[4]).WriteLine("example ran", LogBase.LoggingLevelEnum.Info);
			Console.WriteLine("log: " + args[4]);
			return 0;
		}
	}
}
