using System;
using System.IO;
using log4net;
using log4net.Appender;
using log4net.Config;
using log4net.Layout;

namespace AlreLor.ApplicationBuildingBlocks
{
    /// <summary>
    /// The application log. It is appended to "Logs/AlreLor Log Parser_Log.log" under the
    /// program's folder, the file that the main window mails when logs are sent.
    /// </summary>
    public static class LogHelper
    {
        public static readonly ILog Log;

        static LogHelper()
        {
            PatternLayout layout = new PatternLayout("%date{yyyy-MM-dd HH:mm:ss,fff} [%thread] %-5level %logger - %message%newline%exception");
            layout.ActivateOptions();
            FileAppender appender = new FileAppender();
            appender.File = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Logs", "AlreLor Log Parser_Log.log");
            appender.AppendToFile = true;
            // The file is opened only while a line is written, so it can be copied for mailing
            // while the program runs.
            appender.LockingModel = new FileAppender.MinimalLock();
            appender.Layout = layout;
            appender.ActivateOptions();
            BasicConfigurator.Configure(LogManager.GetRepository(typeof(LogHelper).Assembly), appender);
            Log = LogManager.GetLogger(typeof(LogHelper));
        }

        /// <summary>
        /// Writes the exception at ERROR level: its message, then the exception with its stack.
        /// </summary>
        public static void LogException(Exception ex)
        {
            Log.Error(ex.Message, ex);
        }
    }
}
