using System.IO;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Where the program is installed.
    /// </summary>
    public static class clsApplicationSettings
    {
        /// <summary>
        /// The program's folder, without a trailing separator.
        /// </summary>
        public static string GetApplicationPath()
        {
            return Path.GetDirectoryName(typeof(clsApplicationSettings).Assembly.Location);
        }
    }
}
