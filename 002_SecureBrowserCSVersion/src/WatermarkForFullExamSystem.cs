using System.Drawing;
using System.Drawing.Drawing2D;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// A see-through window over a whole screen that repeats the watermark text, 10 % dark,
    /// turned by 45 degrees; clicks go through it.
    /// </summary>
    public class WatermarkForFullExamSystem : Form
    {
        private const int WS_EX_LAYERED = 0x80000;
        private const int WS_EX_TRANSPARENT = 0x20;
        private const int WS_EX_TOOLWINDOW = 0x80;
        private string watermarkText = "ExamLive";

        public WatermarkForFullExamSystem(Screen screen)
        {
            FormBorderStyle = FormBorderStyle.None;
            ShowInTaskbar = false;
            TopMost = true;
            StartPosition = FormStartPosition.Manual;
            Bounds = screen.Bounds;
            BackColor = Color.White;
            TransparencyKey = Color.White;
            DoubleBuffered = true;
        }

        protected override CreateParams CreateParams
        {
            get
            {
                CreateParams createParams = base.CreateParams;
                createParams.ExStyle |= WS_EX_LAYERED | WS_EX_TRANSPARENT | WS_EX_TOOLWINDOW;
                return createParams;
            }
        }

        protected override bool ShowWithoutActivation
        {
            get { return true; }
        }

        public void SetWatermarkText(string text)
        {
            watermarkText = text;
            this.InvokeOnUiThreadIfRequired(Invalidate);
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            e.Graphics.SmoothingMode = SmoothingMode.AntiAlias;
            using (Font font = new Font("Arial", 15, FontStyle.Regular))
            using (Brush brush = new SolidBrush(Color.FromArgb(26, 0, 0, 0)))
            {
                for (int y = 0; y < Height; y += 110)
                {
                    for (int x = 0; x < Width; x += 200)
                    {
                        e.Graphics.TranslateTransform(x, y);
                        e.Graphics.RotateTransform(-45);
                        e.Graphics.DrawString(watermarkText, font, brush, 0, 0);
                        e.Graphics.ResetTransform();
                    }
                }
            }
        }
    }
}
