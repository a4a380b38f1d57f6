using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Counts the monitors attached to the machine.
    /// </summary>
    public static class MonitorHelper
    {
        public static int GetMonitorCount()
        {
            return Screen.AllScreens.Length;
        }
    }
}
