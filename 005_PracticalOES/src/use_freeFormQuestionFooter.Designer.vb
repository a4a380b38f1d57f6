Namespace PracticalOES
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class use_freeFormQuestionFooter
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
        Me.components = New System.ComponentModel.Container()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblInfo = New System.Windows.Forms.Label()
        Me.btnNext = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.PnlStepText = New System.Windows.Forms.Panel()
        Me.lblInfo1 = New System.Windows.Forms.Label()
        Me.PnlTimer = New System.Windows.Forms.Panel()
        Me.pbCollapse = New System.Windows.Forms.PictureBox()
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.PnlBtns2 = New System.Windows.Forms.Panel()
        Me.PnlStepText.SuspendLayout()
        Me.PnlTimer.SuspendLayout()
        CType(Me.pbCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBtns2.SuspendLayout()
        Me.SuspendLayout()
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.White
        Me.Label3.Location = New System.Drawing.Point(107, 11)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(43, 33)
        Me.Label3.TabIndex = 2
        Me.Label3.Text = "59"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(95, 9)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(22, 33)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = ":"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Calibri", 20.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.Location = New System.Drawing.Point(61, 11)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(43, 33)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "09"
        '
        'lblInfo
        '
        Me.lblInfo.AutoSize = True
        Me.lblInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.lblInfo.Font = New System.Drawing.Font("Calibri", 12.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblInfo.Location = New System.Drawing.Point(6, 7)
        Me.lblInfo.MaximumSize = New System.Drawing.Size(205, 0)
        Me.lblInfo.Name = "lblInfo"
        Me.lblInfo.Size = New System.Drawing.Size(205, 95)
        Me.lblInfo.TabIndex = 5
        Me.lblInfo.Text = "Click on 'Next' button to complete this step. On successful completion of each st" & _
    "ep, next level will be unlocked."
        Me.lblInfo.UseMnemonic = False
        '
        'btnNext
        '
        Me.btnNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(17, Byte), Integer))
        Me.btnNext.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnNext.FlatAppearance.BorderSize = 0
        Me.btnNext.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnNext.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnNext.ForeColor = System.Drawing.Color.White
        Me.btnNext.Location = New System.Drawing.Point(0, -3)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(218, 49)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Submit"
        Me.btnNext.UseVisualStyleBackColor = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 1000
        '
        'PnlStepText
        '
        Me.PnlStepText.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.PnlStepText.Controls.Add(Me.lblInfo1)
        Me.PnlStepText.Controls.Add(Me.lblInfo)
        Me.PnlStepText.Location = New System.Drawing.Point(6, 55)
        Me.PnlStepText.Name = "PnlStepText"
        Me.PnlStepText.Size = New System.Drawing.Size(216, 183)
        Me.PnlStepText.TabIndex = 4
        '
        'lblInfo1
        '
        Me.lblInfo1.AutoSize = True
        Me.lblInfo1.Font = New System.Drawing.Font("Microsoft Sans Serif", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblInfo1.Location = New System.Drawing.Point(5, 145)
        Me.lblInfo1.MaximumSize = New System.Drawing.Size(205, 0)
        Me.lblInfo1.Name = "lblInfo1"
        Me.lblInfo1.Size = New System.Drawing.Size(205, 30)
        Me.lblInfo1.TabIndex = 8
        Me.lblInfo1.Text = "Perform this last step and click on 'Submit' to complete your case study"
        Me.lblInfo1.Visible = False
        '
        'PnlTimer
        '
        Me.PnlTimer.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.PnlTimer.Controls.Add(Me.pbCollapse)
        Me.PnlTimer.Controls.Add(Me.PictureBox1)
        Me.PnlTimer.Controls.Add(Me.Label3)
        Me.PnlTimer.Controls.Add(Me.Label2)
        Me.PnlTimer.Controls.Add(Me.Label1)
        Me.PnlTimer.Location = New System.Drawing.Point(6, 2)
        Me.PnlTimer.Name = "PnlTimer"
        Me.PnlTimer.Size = New System.Drawing.Size(216, 53)
        Me.PnlTimer.TabIndex = 5
        '
        'pbCollapse
        '
        Me.pbCollapse.Image = My.Resources.Resources.btndown
        Me.pbCollapse.Location = New System.Drawing.Point(189, 6)
        Me.pbCollapse.Name = "pbCollapse"
        Me.pbCollapse.Size = New System.Drawing.Size(21, 19)
        Me.pbCollapse.TabIndex = 4
        Me.pbCollapse.TabStop = False
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = My.Resources.Resources.watch
        Me.PictureBox1.Location = New System.Drawing.Point(10, 9)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(35, 39)
        Me.PictureBox1.TabIndex = 3
        Me.PictureBox1.TabStop = False
        '
        'PnlBtns2
        '
        Me.PnlBtns2.Controls.Add(Me.btnNext)
        Me.PnlBtns2.Location = New System.Drawing.Point(6, 239)
        Me.PnlBtns2.Name = "PnlBtns2"
        Me.PnlBtns2.Size = New System.Drawing.Size(217, 49)
        Me.PnlBtns2.TabIndex = 8
        '
        'use_freeFormQuestionFooter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(227, 288)
        Me.Controls.Add(Me.PnlBtns2)
        Me.Controls.Add(Me.PnlTimer)
        Me.Controls.Add(Me.PnlStepText)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "use_freeFormQuestionFooter"
        Me.ShowInTaskbar = False
        Me.Text = "MS-CIT Exam Footer"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.PnlStepText.ResumeLayout(False)
        Me.PnlStepText.PerformLayout()
        Me.PnlTimer.ResumeLayout(False)
        Me.PnlTimer.PerformLayout()
        CType(Me.pbCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlBtns2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PnlStepText As System.Windows.Forms.Panel
    Friend WithEvents PnlTimer As System.Windows.Forms.Panel
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents pbCollapse As PictureBox
    Friend WithEvents PnlBtns2 As Panel
End Class
End Namespace
