using System;
using System.IO;

namespace EvidenceRepository
{
    /// <summary>
    /// Appends errors to ErrorLog.txt in the program's folder.
    /// </summary>
    public static class ErrorLogging
    {
        private static readonly object logLock = new object();

        public static void WriteErrorLog(Exception ex)
        {
            WriteErrorLog(ex.ToString());
        }

        public static void WriteErrorLog(string message)
        {
            try
            {
                lock (logLock)
                {
                    File.AppendAllText(Path.Combine(Path.GetDirectoryName(typeof(ErrorLogging).Assembly.Location), "ErrorLog.txt"),
                        DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + " " + message + Environment.NewLine);
                }
            }
            catch (Exception)
            {
                // A log that cannot be written must not stop the caller.
            }
        }
    }
}
