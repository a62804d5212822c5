using System;
using System.IO;
using System.Reflection;
using log4net;
using log4net.Appender;
using log4net.Config;
using log4net.Layout;
using log4net.Repository.Hierarchy;
using log4net.Core;


namespace valmemex.cslib {
    public class MyLogger
    {
        private static readonly ILog log = LogManager.GetLogger(MethodBase.GetCurrentMethod().DeclaringType);

        private static string usingLogFile = null;

        private static bool bLoggingEnabled = false;

        private static MemoryAppender memory = null;

        public static void UseLogfile( string logFile) {
            // Only the first file named is used; a later call, with the same file or another, is
            // ignored, so no appender is added twice.
            if( usingLogFile == null) {

                usingLogFile = logFile;

                Hierarchy h = (Hierarchy)log4net.LogManager.GetRepository();
                RollingFileAppender roller = new RollingFileAppender();
                roller.AppendToFile = false;
                roller.File = logFile;

                PatternLayout p = new PatternLayout();
                p.ConversionPattern = "%date [%thread] %message%newline";
                p.ActivateOptions();
                roller.Layout = p;
                // Size-based rolling keeps the current file plus 5 backups of up to 200MB each, so
                // at most 6 files.
                roller.MaxSizeRollBackups = 5;
                roller.MaximumFileSize = "200MB";
                roller.RollingStyle = RollingFileAppender.RollingMode.Size;
                roller.StaticLogFileName = true;
                roller.ActivateOptions();
                h.Root.AddAppender(roller);

                // The in-memory appender also keeps the recent events, alongside the file.
                memory = new MemoryAppender();
                memory.ActivateOptions();
                h.Root.AddAppender(memory);

                // Messages below Info are dropped; Log writes at Info, so its messages pass.
                h.Root.Level = Level.Info;
                h.Configured = true;
            }
        }

        public static void SetDebugEnabled(bool flag)
        {
            bLoggingEnabled = flag;
        }

        public static void Log(string msg)
        {
            if (bLoggingEnabled == true) {
                // Logging is set up lazily with the default path the first time it is enabled and
                // used, unless UseLogfile ran first.
                if (usingLogFile == null) {
                    MyLogger.UseLogfile(@"C:\temp\RetireNow.log");
                }
                log.Info(msg);
                // Emptied at 1000 events, so a long run does not grow it without bound.
                if (memory.GetEvents().Length >= 1000) memory.Clear();
            }
        }
    }
}
