using System;

using System.Diagnostics;
using System.IO;

namespace CommonTools
{
	public abstract class LogBase
	{
		#region Constructors

		/// <summary>
		/// Constructor for Logging Class
		/// </summary>
		/// <param name="logFile">Full name (path + filename + .extension) of the logfile</param>
		/// <param name="level">Logging level</param>
		/// <param name="comment">Comment with will appear in logfile at the begining</param>
		/// <param name="enableMsgBox">Enabling of showing MessageBoxes by Log (WriteLine(). - if they set to show)</param>
	  public LogBase(string logFile, LoggingLevelEnum level = LoggingLevelEnum.Debug, 
			  string comment=null, bool enableMsgBox = true  )
		{
			this.logfile = logFile;
			this._level = level;
			this.mboxEnable = enableMsgBox;
			this.WriteData(String.Format("\r\n\r\n------------------------------------- \r\n| Date/Time: {0}\r\n| User:      {1}\r\n| Comment:   {2}\r\n-------------------------------------\r\n\r\n",
									 DateTime.Now.ToString(), Environment.UserName, comment),
				LoggingLevelEnum.Debug, false,"","");
		}

		#endregion

    #region Methods

    /// <summary>
    /// Writes text (line)  to logfile - if the selected logging level is higher or equal than log level
    /// </summary>
    /// <param name="text">Text to be written in logfile</param>
    /// <param name="level">Logging level</param>
    /// <param name="useTimeStamp">Consist of time [ (bool) ]</param>
    /// <param name="showMsgBox">Show a MessageBox with text_to_be_logged [ (bool) ]</param>
    /// <param name="writeMethodName">Consist of Method name [ (bool) ]</param>
    public void WriteLine(object text = null, LoggingLevelEnum level = LoggingLevelEnum.Debug,
      bool useTimeStamp = true, bool showMsgBox = false, bool writeMethodName = true)
    {
      if (this.logLevel == LoggingLevelEnum.LogOff)
        return;

      if (level < this.logLevel)
        return;

      if (text == null) text = "";

      string actTime   = timeStamp(useTimeStamp);
      string actLevel  = String.Format("<{0}>", level).PadRight(10);
      string methodNm  = methodName(writeMethodName);
      string txtToLog = text.ToString().Replace("\n", "\n\t");

      string atData = String.Format("{0} {1} {2} {3}\n", actTime, actLevel, methodNm, txtToLog);
      string file = this.logFile;
      if (file != null) File.AppendAllText(file, atData);

      if (showMsgBox && mboxEnable) 
         showMBox(txtToLog, methodNm, level);
    }

    /// <summary>
    /// Writes data to logfile - if the selected logging level is higher or equal than log level
    /// </summary>
    /// <param name="text">Text to be written in logfile</param>
    /// <param name="level">Logging level</param>
    /// <param name="showMsgBox">Show a MessageBox with text_to_be_logged [ (bool) ]</param>
    /// <param name="dataPrefix">Text that will be printed before the data</param>
    /// <param name="dataSuffix">Text that will be printed after the data</param>
    public void WriteData(object text = null, LoggingLevelEnum level = LoggingLevelEnum.Debug,
      bool showMsgBox = false, string dataPrefix = "", string dataSuffix = "")
    {
      if (this.logLevel == LoggingLevelEnum.LogOff)
        return;

      if (level < this.logLevel)
        return;

      if (text == null) text = "";

      string txtToLog = String.Format("\r\n{0}\r\n{1}\r\n{2}\r\n", dataPrefix, text.ToString(), dataSuffix);
      string file = this.logFile;
      if (file != null) File.AppendAllText(file, txtToLog);
    }

		void showMBox(string text, string caption, LoggingLevelEnum level)
    {
      System.Windows.Forms.MessageBoxIcon ico = System.Windows.Forms.MessageBoxIcon.None;

      switch (level)
      {
        case LoggingLevelEnum.Info:
          ico = System.Windows.Forms.MessageBoxIcon.Asterisk;
          break;
        case LoggingLevelEnum.Warning:
          ico = System.Windows.Forms.MessageBoxIcon.Exclamation;
          break;
        case LoggingLevelEnum.Err:
          ico = System.Windows.Forms.MessageBoxIcon.Hand;
          break;
        case LoggingLevelEnum.Critical:
          ico = System.Windows.Forms.MessageBoxIcon.Hand;
          break;
        case LoggingLevelEnum.LogOff:
          break;
        case LoggingLevelEnum.Debug:
          break;
      }
      System.Windows.Forms.MessageBox.Show(text, caption, System.Windows.Forms.MessageBoxButtons.OK, ico);
    }

    static string methodName(bool writeMethodName)
    {
      string methodName=null;
      if (writeMethodName)
      {
        StackTrace st = new StackTrace();
        StackFrame sf = st.GetFrame(2);
        System.Reflection.MethodBase method = sf.GetMethod();
        methodName = method.Name;
      }
      return methodName;
    }

    static string timeStamp(bool useTimeStamp)
    {
      String time=null;
      if (useTimeStamp)
      {
        time = DateTime.Now.ToString();
      }
      return time;
    }

    #endregion

    #region Properties

		private LoggingLevelEnum _level = LoggingLevelEnum.Debug;
		public LoggingLevelEnum logLevel 
		{
			get{return _level;}
			set
			{this.WriteLine(string.Format("Logging level changed from {0} to {1}", _level, value), 
				LoggingLevelEnum.Debug, true, false, true);
			this._level = value;}
		}

		private string logfile = @"C:\Temp\Log.log";
		public string logFile{
			get
			{
				try
				{
					FileInfo fi = new FileInfo(logfile);
					if (!fi.Exists)
					{
						Directory.CreateDirectory(fi.DirectoryName);
					}
					return logfile;
				}
				catch (Exception ex)
				{
					if (mboxEnable) this.showMBox(ex.ToString(), "Log File", LoggingLevelEnum.Critical);
					return null;
				}
			}
			set
			{logfile = value;}
		}

		public bool mboxEnable = true;

    #endregion

    #region Nested Types

		/// <summary>
		/// A MessageType that will be associated with the line added to the log
		/// </summary>
		public enum LoggingLevelEnum:int
		{
			LogOff = 0,
			Debug = 1,
      Info = 2,
			Warning = 3,
			Err = 4,
			Critical = 5
		}

    #endregion


  }
}
