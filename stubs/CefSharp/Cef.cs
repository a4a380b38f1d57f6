// Stands in for CefSharp's Cef, CefSettingsBase and CefSharpSettings (start and stop of the browser engine).
using System.IO;

namespace CefSharp
{
    public static class Cef
    {
        /// <summary>Starts the engine; like CEF, it creates the cache folder the settings name.</summary>
        public static bool Initialize(CefSettingsBase settings)
        {
            if (!string.IsNullOrEmpty(settings?.CachePath))
            {
                Directory.CreateDirectory(settings.CachePath);
            }
            return true;
        }

        public static void Shutdown()
        {
        }
    }

    public abstract class CefSettingsBase
    {
        public string CachePath { get; set; }
    }

    public static class CefSharpSettings
    {
        public static bool WcfEnabled { get; set; }
    }
}
