/*
 * Copies twenty appSettings entries from the application's config file into public static strings.
 * This happens once, when the class is first used, so later edits to the file are not picked up. A
 * key that is missing from the file leaves its field null.
 */
using System.Configuration;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Settings of the program, read from its config file (App.config).
    /// </summary>
    public static class clsGetSettings
    {
        /// <summary>
        /// Flags are kept as text, not as bool, so how a value such as "true" or "1" is read is up
        /// to each caller.
        /// </summary>
        public static string isSystemCheckRequired = ConfigurationManager.AppSettings["isSystemCheckRequired"];
        public static string isUpdaterRequired = ConfigurationManager.AppSettings["isUpdaterRequired"];
        public static string isWaterMarkRequired = ConfigurationManager.AppSettings["isWaterMarkRequired"];
        public static string isWormApprovalRequired = ConfigurationManager.AppSettings["isWormApprovalRequired"];
        public static string UpdaterUrl = ConfigurationManager.AppSettings["UpdaterUrl"];
        public static string internetspeedTestFile = ConfigurationManager.AppSettings["internetspeedTestFile"];
        /// <summary>
        /// Numeric settings stay text as well, and parsing is left to the code that uses them.
        /// </summary>
        public static string requiredInternetSpeed = ConfigurationManager.AppSettings["requiredInternetSpeed"];
        public static string utcInternetWebsite = ConfigurationManager.AppSettings["utcInternetWebsite"];
        public static string utcDateTimeAPIUrl = ConfigurationManager.AppSettings["utcDateTimeAPIUrl"];
        public static string utcDateTimeAPIUserPwd = ConfigurationManager.AppSettings["utcDateTimeAPIUserPwd"];
        /// <summary>
        /// The date bounds are raw strings, and no date format is applied here.
        /// </summary>
        public static string datetimeMinValue = ConfigurationManager.AppSettings["datetimeMinValue"];
        public static string datetimeMaxValue = ConfigurationManager.AppSettings["datetimeMaxValue"];
        public static string requiredOSVersion = ConfigurationManager.AppSettings["requiredOSVersion"];
        public static string dotnetVersionSubkey = ConfigurationManager.AppSettings["dotnetVersionSubkey"];
        public static string dotnetVersionReleasekey = ConfigurationManager.AppSettings["dotnetVersionReleasekey"];
        public static string wormApprovalAPIUrl = ConfigurationManager.AppSettings["wormApprovalAPIUrl"];
        public static string wormApprovalAPIKey = ConfigurationManager.AppSettings["wormApprovalAPIKey"];
        public static string wormApprovalAPISalt = ConfigurationManager.AppSettings["wormApprovalAPISalt"];
        public static string keyboardRandomCount = ConfigurationManager.AppSettings["keyboardRandomCount"];
        /// <summary>
        /// None of these fields is readonly, so any code can overwrite a loaded value for the rest
        /// of the run.
        /// </summary>
        public static string opacityValue = ConfigurationManager.AppSettings["opacityValue"];
    }
}
