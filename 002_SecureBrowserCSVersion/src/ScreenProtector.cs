/*
 * Turns screen-capture blocking on or off for a form's window through the Win32 display-affinity
 * call, reporting success as a bool.
 */
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    class ScreenProtector
    {
        const uint WDA_NONE = 0x00000000; //Behaves the same as no calling SetWindowDisplayAffinity
        /// <summary>
        /// With this affinity, Windows shows the window's content only on the monitor, so captures
        /// show it without content.
        /// </summary>
        const uint WDA_MONITOR = 0x00000001;
        [DllImport("user32.dll", SetLastError = true)]
        static extern bool SetWindowDisplayAffinity(IntPtr hWnd, uint dwAffinity);

        /// <summary>
        /// Returns the API's result; a null form or any exception yields false.
        /// </summary>
        public static bool ScreenShotProtect(Form winForm, bool Protect)
        {
            try
            {
                bool result = false;
                if (winForm != null)
                {
                    if (Protect)
                    {
                        result = SetWindowDisplayAffinity(winForm.Handle, WDA_MONITOR);
                    }
                    else
                    {
                        result = SetWindowDisplayAffinity(winForm.Handle, WDA_NONE);
                    }
                }
                
                return result;
            }
            catch (Exception ex)
            {
                // The exception is logged and swallowed, so callers only see false.
                EvidenceRepository.ErrorLogging.WriteErrorLog(ex);
            }
            return false;
        }
    }
}
