/*
 * Hosts a Shockwave Flash control on a borderless form, stretches it over the whole form when the
 * form loads, and keeps the command and arguments of the latest FSCommand the movie sends in two
 * public fields.
 */
using System;
using System.Windows.Forms;
namespace PracticalOES
{
	public partial class frmShowFlash
	{
		public frmShowFlash()
		{
			Load += frmShowFlash_Load;
			InitializeComponent();
		}

		public string strCmdValue;

		public string strArguments;

		private void frmShowFlash_Load(object sender, System.EventArgs e)
		{
			ShkWavFlashPlayer.Top = -12;
			ShkWavFlashPlayer.Height = this.Height;
			ShkWavFlashPlayer.Left = 0;
			ShkWavFlashPlayer.Width = this.Width;
			ShkWavFlashPlayer.Zoom(100);
		}

		private void ShkWavFlashPlayer_FSCommand(object sender, AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEvent e)
		{
			// Each FSCommand overwrites both fields, so only the latest pair is kept, and both
			// stay null until the movie sends its first command.
			strCmdValue = e.command;
			strArguments = e.args;
		}
	}
}
