/*
 * xUnit tests of CryptoRSA, which must give back a non-ASCII text after encryption, and of
 * LogBase, which writes a header and only lines at or above its level, and nothing at all when
 * logging is off.
 */
using System;
using System.IO;
using Xunit;

namespace CommonTools.Tests
{
	public class TestLog : LogBase
	{
		public TestLog(string file, LoggingLevelEnum level, string comment)
			: base(file, level, comment, false) { }
	}

	public class ToolsTests
	{
		[Fact]
		public void CryptoRSA_RoundTripsTextOfSeveralBlocks()
		{
			string text = "Příliš žluťoučký kůň úpěl ďábelské ódy, 0123456789";
			CryptoRSA rsa = new CryptoRSA();
			string cipher = rsa.EncryptRSA(text);
			// The test expects four blocks of 88 characters for this text.
			Assert.Equal(4 * 88, cipher.Length);
			Assert.Equal(text, rsa.DecryptRSA(cipher));
		}

		[Fact]
		public void LogBase_WritesHeaderAndLinesFromItsLevelUp()
		{
			string file = Path.Combine(Path.GetTempPath(), "CommonToolsTests", Guid.NewGuid().ToString(), "log.txt");
			TestLog log = new TestLog(file, LogBase.LoggingLevelEnum.Debug, "first run");
			// The level is raised to Warning after construction, so the Info line is dropped while
			// the Err line is written.
			log.logLevel = LogBase.LoggingLevelEnum.Warning;
			log.WriteLine("quiet", LogBase.LoggingLevelEnum.Info);
			log.WriteLine("loud", LogBase.LoggingLevelEnum.Err, true, true);

			string text = File.ReadAllText(file);
			Assert.Contains("| Comment:   first run", text);
			Assert.DoesNotContain("quiet", text);
			Assert.Contains("<Err>", text);
			Assert.Contains("LogBase_WritesHeaderAndLinesFromItsLevelUp loud", text);
		}

		[Fact]
		public void LogBase_LogOffWritesNothing()
		{
			string file = Path.Combine(Path.GetTempPath(), "CommonToolsTests", Guid.NewGuid().ToString(), "log.txt");
			// With LogOff not even the header is written, so the file is never created.
			TestLog log = new TestLog(file, LogBase.LoggingLevelEnum.LogOff, "none");
			log.WriteLine("text", LogBase.LoggingLevelEnum.Critical);
			log.WriteData("data", LogBase.LoggingLevelEnum.Critical);
			Assert.False(File.Exists(file));
		}
	}
}
