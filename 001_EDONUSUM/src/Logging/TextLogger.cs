/*
 * Appends timestamped lines to a file in a "logs" subfolder of a directory that must already
 * exist. The constructor checks its arguments, creates that subfolder if it is missing and fixes
 * the file path, and each Log call then writes one line.
 */
using System;
using System.IO;

namespace E_DONUSUM.Logging
{
    public class TextLogger : ILogger
    {
        private string _path;

        public TextLogger(string directory, string fileName)
        {
            if (directory == null)
                throw new ArgumentNullException("directory");
            if (!Directory.Exists(directory))
                throw new DirectoryNotFoundException();
            if (fileName == null)
                throw new ArgumentNullException("fileName");

            var logsDirectory = Path.Combine(directory, "logs");
            if (!Directory.Exists(logsDirectory))
                Directory.CreateDirectory(logsDirectory);
            _path = Path.Combine(logsDirectory, fileName);
        }

        public void Log(string message)
        {
            var dateTime = DateTime.Now.ToString("yyyy.MM.dd HH:mm:sss");
            // Opens, appends to and closes the file on every call, creating it on first use, so no
            // handle stays open between calls.
            File.AppendAllText(_path, "[" + dateTime + "]: " + message + Environment.NewLine);
        }
    }
}
