Namespace PracticalOES
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class use_frmPRQuestionFooter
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(use_frmPRQuestionFooter))
        Me.pnlStep = New System.Windows.Forms.Panel()
        Me.lblStep = New System.Windows.Forms.Label()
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
        Me.btnLearn = New System.Windows.Forms.Button()
        Me.PnlBtns1 = New System.Windows.Forms.Panel()
        Me.pbImageToggle = New System.Windows.Forms.PictureBox()
        Me.pbHelp = New System.Windows.Forms.PictureBox()
        Me.PnlBtns2 = New System.Windows.Forms.Panel()
        Me.pnlStep.SuspendLayout()
        Me.PnlStepText.SuspendLayout()
        Me.PnlTimer.SuspendLayout()
        CType(Me.pbCollapse, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBtns1.SuspendLayout()
        CType(Me.pbImageToggle, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.PnlBtns2.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlStep
        '
        Me.pnlStep.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.pnlStep.Controls.Add(Me.lblStep)
        Me.pnlStep.Location = New System.Drawing.Point(6, 62)
        Me.pnlStep.Name = "pnlStep"
        Me.pnlStep.Size = New System.Drawing.Size(216, 53)
        Me.pnlStep.TabIndex = 2
        '
        'lblStep
        '
        Me.lblStep.AutoSize = True
        Me.lblStep.Font = New System.Drawing.Font("Calibri", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStep.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblStep.Location = New System.Drawing.Point(52, 14)
        Me.lblStep.Name = "lblStep"
        Me.lblStep.Size = New System.Drawing.Size(106, 26)
        Me.lblStep.TabIndex = 2
        Me.lblStep.Text = "Step 1 of 4"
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
        Me.lblInfo.Location = New System.Drawing.Point(6, 9)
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
        Me.btnNext.Location = New System.Drawing.Point(108, -1)
        Me.btnNext.Name = "btnNext"
        Me.btnNext.Size = New System.Drawing.Size(108, 50)
        Me.btnNext.TabIndex = 5
        Me.btnNext.Text = "Next"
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
        Me.PnlStepText.Location = New System.Drawing.Point(6, 116)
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
        Me.PnlTimer.Location = New System.Drawing.Point(6, 8)
        Me.PnlTimer.Name = "PnlTimer"
        Me.PnlTimer.Size = New System.Drawing.Size(216, 53)
        Me.PnlTimer.TabIndex = 5
        '
        'pbCollapse
        '
        Me.pbCollapse.ErrorImage = My.Resources.Resources.btnup
        Me.pbCollapse.Image = CType(resources.GetObject("pbCollapse.Image"), System.Drawing.Image)
        Me.pbCollapse.Location = New System.Drawing.Point(189, 4)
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
        'btnLearn
        '
        Me.btnLearn.BackColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(87, Byte), Integer), CType(CType(176, Byte), Integer))
        Me.btnLearn.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(179, Byte), Integer), CType(CType(150, Byte), Integer), CType(CType(14, Byte), Integer))
        Me.btnLearn.FlatAppearance.BorderSize = 0
        Me.btnLearn.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLearn.Font = New System.Drawing.Font("Microsoft Sans Serif", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.btnLearn.ForeColor = System.Drawing.Color.White
        Me.btnLearn.Location = New System.Drawing.Point(0, 0)
        Me.btnLearn.Name = "btnLearn"
        Me.btnLearn.Size = New System.Drawing.Size(107, 49)
        Me.btnLearn.TabIndex = 6
        Me.btnLearn.Text = "Learn"
        Me.btnLearn.UseVisualStyleBackColor = False
        '
        'PnlBtns1
        '
        Me.PnlBtns1.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.PnlBtns1.Controls.Add(Me.pbImageToggle)
        Me.PnlBtns1.Controls.Add(Me.pbHelp)
        Me.PnlBtns1.Location = New System.Drawing.Point(6, 299)
        Me.PnlBtns1.Name = "PnlBtns1"
        Me.PnlBtns1.Size = New System.Drawing.Size(216, 47)
        Me.PnlBtns1.TabIndex = 7
        '
        'pbImageToggle
        '
        Me.pbImageToggle.Cursor = System.Windows.Forms.Cursors.Hand
        Me.pbImageToggle.Image = My.Resources.Resources.output
        Me.pbImageToggle.Location = New System.Drawing.Point(0, 4)
        Me.pbImageToggle.Name = "pbImageToggle"
        Me.pbImageToggle.Size = New System.Drawing.Size(107, 41)
        Me.pbImageToggle.TabIndex = 0
        Me.pbImageToggle.TabStop = False
        Me.pbImageToggle.Tag = "Up"
        '
        'pbHelp
        '
        Me.pbHelp.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.pbHelp.Image = My.Resources.Resources.help
        Me.pbHelp.Location = New System.Drawing.Point(108, 4)
        Me.pbHelp.Name = "pbHelp"
        Me.pbHelp.Size = New System.Drawing.Size(107, 41)
        Me.pbHelp.TabIndex = 7
        Me.pbHelp.TabStop = False
        Me.pbHelp.Tag = "Up"
        '
        'PnlBtns2
        '
        Me.PnlBtns2.Controls.Add(Me.btnLearn)
        Me.PnlBtns2.Controls.Add(Me.btnNext)
        Me.PnlBtns2.Location = New System.Drawing.Point(6, 347)
        Me.PnlBtns2.Name = "PnlBtns2"
        Me.PnlBtns2.Size = New System.Drawing.Size(215, 49)
        Me.PnlBtns2.TabIndex = 8
        '
        'use_frmPRQuestionFooter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(227, 400)
        Me.Controls.Add(Me.PnlBtns2)
        Me.Controls.Add(Me.PnlBtns1)
        Me.Controls.Add(Me.PnlTimer)
        Me.Controls.Add(Me.PnlStepText)
        Me.Controls.Add(Me.pnlStep)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "use_frmPRQuestionFooter"
        Me.ShowInTaskbar = False
        Me.Text = "MS-CIT Exam Footer"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.FromArgb(CType(CType(128, Byte), Integer), CType(CType(64, Byte), Integer), CType(CType(64, Byte), Integer))
        Me.pnlStep.ResumeLayout(False)
        Me.pnlStep.PerformLayout()
        Me.PnlStepText.ResumeLayout(False)
        Me.PnlStepText.PerformLayout()
        Me.PnlTimer.ResumeLayout(False)
        Me.PnlTimer.PerformLayout()
        CType(Me.pbCollapse, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlBtns1.ResumeLayout(False)
        CType(Me.pbImageToggle, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.pbHelp, System.ComponentModel.ISupportInitialize).EndInit()
        Me.PnlBtns2.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlStep As System.Windows.Forms.Panel
    Friend WithEvents lblStep As System.Windows.Forms.Label
    Friend WithEvents lblInfo As System.Windows.Forms.Label
    Friend WithEvents btnNext As System.Windows.Forms.Button

    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents pbImageToggle As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents PnlStepText As System.Windows.Forms.Panel
    Friend WithEvents PnlTimer As System.Windows.Forms.Panel
    Friend WithEvents pbHelp As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents lblInfo1 As System.Windows.Forms.Label
    Friend WithEvents btnLearn As System.Windows.Forms.Button
    Friend WithEvents pbCollapse As System.Windows.Forms.PictureBox
    Friend WithEvents PnlBtns1 As System.Windows.Forms.Panel
    Friend WithEvents PnlBtns2 As System.Windows.Forms.Panel
End Class
End Namespace
