/*
 * Looks up a message text in the resources for the language named by the exam client's
 * localization setting.
 */
using System.Globalization;
using System.Resources;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The messages of the program in the configured language (clsLocalization.resx).
    /// </summary>
    public static class clsLocalization
    {
        private static readonly ResourceManager resourceManager = new ResourceManager(typeof(clsLocalization));

        public static string getResource(string key)
        {
            string language = ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.examClientLocalization);
            // An empty setting uses the invariant culture. An unknown culture name makes
            // CultureInfo throw, and a missing key gives null.
            return resourceManager.GetString(key, language.Length == 0 ? CultureInfo.InvariantCulture : new CultureInfo(language));
        }
    }
}
