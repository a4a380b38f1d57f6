namespace PracticalOES
{
	[Microsoft.VisualBasic.CompilerServices.DesignerGenerated()]
	public partial class frmShowFlash : System.Windows.Forms.Form
	{
		//Form overrides dispose to clean up the component list.
		[System.Diagnostics.DebuggerNonUserCode()]
		protected override void Dispose(bool disposing)
		{
			if (disposing && components != null)
			{
				components.Dispose();
			}
			base.Dispose(disposing);
		}

		//Required by the Windows Form Designer
		private System.ComponentModel.IContainer components;

				private AxShockwaveFlashObjects.AxShockwaveFlash _ShkWavFlashPlayer;

				internal virtual AxShockwaveFlashObjects.AxShockwaveFlash ShkWavFlashPlayer {
			get { return _ShkWavFlashPlayer; }
			[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.Synchronized)]
			set {
				AxShockwaveFlashObjects._IShockwaveFlashEvents_FSCommandEventHandler fsCommandHandler = ShkWavFlashPlayer_FSCommand;
				if (_ShkWavFlashPlayer != null) {
					_ShkWavFlashPlayer.FSCommand -= fsCommandHandler;
				}

				_ShkWavFlashPlayer = value;
				if (_ShkWavFlashPlayer != null) {
					_ShkWavFlashPlayer.FSCommand += fsCommandHandler;
				}
			}
		}
		// NOTE: The following procedure is required by the Windows Form Designer
		// It can be modified using the Windows Form Designer.  
		// Do not modify it using the code editor.
		[System.Diagnostics.DebuggerStepThrough()]
		private void InitializeComponent()
		{
			var resources = new System.ComponentModel.ComponentResourceManager(typeof(frmShowFlash));
			this.ShkWavFlashPlayer = new AxShockwaveFlashObjects.AxShockwaveFlash();
			((System.ComponentModel.ISupportInitialize)this.ShkWavFlashPlayer).BeginInit();
			this.SuspendLayout();
			//
			//ShkWavFlashPlayer
			//
			this.ShkWavFlashPlayer.Enabled = true;
			this.ShkWavFlashPlayer.Location = new System.Drawing.Point(1, 1);
			this.ShkWavFlashPlayer.Name = "ShkWavFlashPlayer";
			this.ShkWavFlashPlayer.OcxState = (System.Windows.Forms.AxHost.State)resources.GetObject("ShkWavFlashPlayer.OcxState");
			this.ShkWavFlashPlayer.Size = new System.Drawing.Size(750, 528);
			this.ShkWavFlashPlayer.TabIndex = 0;
			//
			//frmShowFlash
			//
			this.AutoScaleDimensions = new System.Drawing.SizeF(6, 13);
			this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
			this.ClientSize = new System.Drawing.Size(751, 529);
			this.Controls.Add(this.ShkWavFlashPlayer);
			this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
			this.Name = "frmShowFlash";
			this.ShowInTaskbar = false;
			this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
			this.Text = "frmShowFlash";
			this.WindowState = System.Windows.Forms.FormWindowState.Maximized;
			((System.ComponentModel.ISupportInitialize)this.ShkWavFlashPlayer).EndInit();
			this.ResumeLayout(false);
		}
	}
}
