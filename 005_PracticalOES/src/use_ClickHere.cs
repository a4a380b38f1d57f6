/*
 * Places the small topmost arrow form near the bottom-right of the opening form when it loads.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
namespace PracticalOES
{
	public partial class use_ClickHere
	{
		public use_ClickHere()
		{
			Load += use_ClickHere_Load;
			InitializeComponent();
		}

		private void use_ClickHere_Load(object sender, System.EventArgs e)
		{
			// With a 1016-pixel-wide opening form and this 160-pixel form, left = 1016 − 227 − 160
			// = 629.
			int intLeft = checked(ApplicationCloser.Instance.OpeningForm.Width - 227 - this.Width);
			int intTop = checked(ApplicationCloser.Instance.OpeningForm.Height - 40 - this.Height);
			this.Location = new Point(intLeft, intTop);
		}
	}
}
