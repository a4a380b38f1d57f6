/*
 * Reads and writes string values under the HKEY_LOCAL_MACHINE key named by
 * Global.Instance.baseKey, opening and closing the key on each call.
 */
using Microsoft.Win32;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Reads and writes the program's values under Global's registry key.
    /// </summary>
    public static class clsProperty
    {
        public static string getProperty(string name)
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(Global.Instance.baseKey))
            {
                // A missing key and a missing value both give an empty string, never null.
                return key?.GetValue(name)?.ToString() ?? string.Empty;
            }
        }

        public static void setProperty(string name, string value)
        {
            using (RegistryKey key = Registry.LocalMachine.OpenSubKey(Global.Instance.baseKey, true))
            {
                key.SetValue(name, value);
            }
        }
    }
}
