Namespace PracticalOES
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmShowFlash
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmShowFlash))
        Me.ShkWavFlashPlayer = New AxShockwaveFlashObjects.AxShockwaveFlash()
        CType(Me.ShkWavFlashPlayer, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'ShkWavFlashPlayer
        '
        Me.ShkWavFlashPlayer.Enabled = True
        Me.ShkWavFlashPlayer.Location = New System.Drawing.Point(1, 1)
        Me.ShkWavFlashPlayer.Name = "ShkWavFlashPlayer"
        Me.ShkWavFlashPlayer.OcxState = CType(resources.GetObject("ShkWavFlashPlayer.OcxState"), System.Windows.Forms.AxHost.State)
        Me.ShkWavFlashPlayer.Size = New System.Drawing.Size(750, 528)
        Me.ShkWavFlashPlayer.TabIndex = 0
        '
        'frmShowFlash
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(751, 529)
        Me.Controls.Add(Me.ShkWavFlashPlayer)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.Name = "frmShowFlash"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "frmShowFlash"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        CType(Me.ShkWavFlashPlayer, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents ShkWavFlashPlayer As AxShockwaveFlashObjects.AxShockwaveFlash
End Class
End Namespace
