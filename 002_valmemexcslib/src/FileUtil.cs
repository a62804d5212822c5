/*
 * Copies a directory tree file by file, creating the folder structure first and reporting
 * successful and failed file copies through the ref counters.
 */
using System;
using System.IO;


namespace valmemex.cslib
{
    public class FileUtil
    {
        //---------------------------------
        // This function copies the contents of fromDir into toDir
        public static bool CopyDirectory(string fromDir, string toDir,
                                        ref int nSuccess, ref int nFailed)
        {
            // Values passed in are discarded; if fromDir does not exist nothing is copied and the
            // method returns true with both counters at zero.
            nSuccess = 0;
            nFailed = 0;

            if (Directory.Exists(fromDir) == true)
            {
                string fullPath = Path.GetFullPath(fromDir);
                int len = fullPath.Length;
                String relPath;
                String newDir;
                String newFile;

                // All folders are created first, the target itself included, so every file copy
                // below has its target folder in place.
                Directory.CreateDirectory(toDir);
                foreach (string dirPath in Directory.GetDirectories(fullPath, "*", SearchOption.AllDirectories))
                {
                    // Cutting the full source path's length leaves the part below it, e.g.
                    // fullPath C:\src and C:\src\a\b give \a\b, trimmed to a\b, then placed under
                    // toDir.
                    relPath = dirPath.Substring(len).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
                    newDir = Path.Combine(toDir, relPath);

                    Directory.CreateDirectory(newDir);
                }

                foreach (string newPath in Directory.GetFiles(fullPath, "*.*", SearchOption.AllDirectories))
                {
                    relPath = newPath.Substring(len).TrimStart(Path.DirectorySeparatorChar, Path.AltDirectorySeparatorChar);
                    newFile = Path.Combine(toDir, relPath);
                    try
                    {
                        // Overwrite is false, so a file already present at the target throws and
                        // is counted as failed, like any other copy error; the loop carries on.
                        File.Copy(newPath, newFile, false);
                        nSuccess++;
                    }
                    catch (Exception)
                    {
                        nFailed++;
                        continue;
                    }
                }
            }

            return (nFailed == 0);
        }
    }
}
