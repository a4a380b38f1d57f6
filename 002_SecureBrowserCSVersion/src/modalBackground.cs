using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// The dark backdrop behind a modal window.
    /// </summary>
    public class modalBackground : Form
    {
        public modalBackground()
        {
            Name = "modalBackground";
            FormBorderStyle = FormBorderStyle.None;
            WindowState = FormWindowState.Maximized;
            BackColor = System.Drawing.Color.Black;
            Opacity = 0.5;
            ShowInTaskbar = false;
        }

        /// <summary>
        /// Hides the backdrop if one is open.
        /// </summary>
        public static void hide()
        {
            Application.OpenForms["modalBackground"]?.Hide();
        }
    }
}
