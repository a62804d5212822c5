/*
 * Checks that naming the same logfile twice does not make MyLogger write each message twice. It
 * also checks that the root MemoryAppender in the log4net hierarchy holds fewer events than were
 * logged.
 */
using System.IO;
using System.Linq;
using log4net.Appender;
using log4net.Repository.Hierarchy;
using Xunit;

namespace valmemex.cslib.Tests
{
    public class LoggerTests
    {
        [Fact]
        public void LogfileNamedTwiceWritesEachMessageOnceAndMemoryStaysBounded()
        {
            string file = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName() + ".log");
            MyLogger.UseLogfile(file);
            MyLogger.UseLogfile(file);
            MyLogger.SetDebugEnabled(true);
            for (int i = 0; i < 1500; i++) MyLogger.Log("message " + i);
            MyLogger.SetDebugEnabled(false);

            string text;
            // FileShare.ReadWrite lets the test read the file while the logger may still hold it
            // open for writing.
            using (var reader = new StreamReader(new FileStream(file, FileMode.Open, FileAccess.Read, FileShare.ReadWrite)))
                text = reader.ReadToEnd();
            Assert.Single(text.Split('\n'), l => l.EndsWith("message 7\r") || l.EndsWith("message 7"));
            var memory = ((Hierarchy)log4net.LogManager.GetRepository()).Root.Appenders.OfType<MemoryAppender>().Single();
            Assert.True(memory.GetEvents().Length < 1000);
        }
    }
}
