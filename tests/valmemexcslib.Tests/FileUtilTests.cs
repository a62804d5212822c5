/*
 * Exercises FileUtil.CopyDirectory, which copies a directory tree, reports copied and failed file
 * counts through ref parameters, and returns false when any file fails. Temporary trees under the
 * system temp folder cover two cases: a target that already holds a clashing file, and a target
 * that does not exist yet.
 */
using System.IO;
using Xunit;

namespace valmemex.cslib.Tests
{
    public class FileUtilTests
    {
        [Fact]
        public void CopyDirectory_CopiesTreeAndReportsCounts()
        {
            string root = Path.Combine(Path.GetTempPath(), Path.GetRandomFileName());
            string from = Path.Combine(root, "from"), to = Path.Combine(root, "to");
            Directory.CreateDirectory(Path.Combine(from, "sub"));
            File.WriteAllText(Path.Combine(from, "a.txt"), "a");
            File.WriteAllText(Path.Combine(from, "sub", "b.txt"), "b");
            Directory.CreateDirectory(to);
            // The existing a.txt makes that one copy fail. The expected counts are therefore one
            // copied (sub/b.txt) and one failed.
            File.WriteAllText(Path.Combine(to, "a.txt"), "already there");
            int ok = -1, failed = -1;

            bool allCopied = FileUtil.CopyDirectory(from, to, ref ok, ref failed);

            Assert.False(allCopied);
            Assert.Equal(1, ok);
            Assert.Equal(1, failed);
            Assert.Equal("b", File.ReadAllText(Path.Combine(to, "sub", "b.txt")));

            // Only top-level files, into a target that does not exist yet.
            string flat = Path.Combine(root, "flat"), newTo = Path.Combine(root, "new");
            Directory.CreateDirectory(flat);
            File.WriteAllText(Path.Combine(flat, "c.txt"), "c");
            Assert.True(FileUtil.CopyDirectory(flat, newTo, ref ok, ref failed));
            Assert.Equal(1, ok);
            Assert.Equal("c", File.ReadAllText(Path.Combine(newTo, "c.txt")));
            Directory.Delete(root, true);
        }
    }
}
