using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Lays a form out right to left, for Arabic.
    /// </summary>
    public static class clsRTL
    {
        public static void SetRTL(bool rightToLeft, Form form)
        {
            form.RightToLeft = rightToLeft ? RightToLeft.Yes : RightToLeft.No;
            form.RightToLeftLayout = rightToLeft;
        }
    }
}
