Namespace PracticalOES
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmPRQuestionFooter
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
        Me.lblQstTitle = New System.Windows.Forms.Label()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cmdExpand = New System.Windows.Forms.Button()
        Me.cboFontSize = New System.Windows.Forms.ComboBox()
        Me.pnlQuestionTextEng = New System.Windows.Forms.Panel()
        Me.rtxtQuestion1 = New System.Windows.Forms.RichTextBox()
        Me.rtxtQuestion = New System.Windows.Forms.RichTextBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cmdExpand1 = New System.Windows.Forms.Button()
        Me.cboFontSize1 = New System.Windows.Forms.ComboBox()
        Me.lblQstTitle1 = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel1.SuspendLayout()
        Me.pnlQuestionTextEng.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblQstTitle
        '
        Me.lblQstTitle.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblQstTitle.ForeColor = System.Drawing.Color.White
        Me.lblQstTitle.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQstTitle.Location = New System.Drawing.Point(6, 4)
        Me.lblQstTitle.Name = "lblQstTitle"
        Me.lblQstTitle.Size = New System.Drawing.Size(71, 17)
        Me.lblQstTitle.TabIndex = 4
        Me.lblQstTitle.Text = "Question:"
        '
        'Panel1
        '
        Me.Panel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel1.Controls.Add(Me.cmdExpand)
        Me.Panel1.Controls.Add(Me.cboFontSize)
        Me.Panel1.Location = New System.Drawing.Point(507, 2)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(90, 21)
        Me.Panel1.TabIndex = 6
        '
        'cmdExpand
        '
        Me.cmdExpand.BackgroundImage = My.Resources.Resources.Up
        Me.cmdExpand.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExpand.Location = New System.Drawing.Point(48, -2)
        Me.cmdExpand.Name = "cmdExpand"
        Me.cmdExpand.Size = New System.Drawing.Size(43, 24)
        Me.cmdExpand.TabIndex = 1
        Me.cmdExpand.UseVisualStyleBackColor = True
        '
        'cboFontSize
        '
        Me.cboFontSize.FormattingEnabled = True
        Me.cboFontSize.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16"})
        Me.cboFontSize.Location = New System.Drawing.Point(2, 0)
        Me.cboFontSize.Name = "cboFontSize"
        Me.cboFontSize.Size = New System.Drawing.Size(46, 21)
        Me.cboFontSize.TabIndex = 0
        '
        'pnlQuestionTextEng
        '
        Me.pnlQuestionTextEng.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlQuestionTextEng.Controls.Add(Me.rtxtQuestion1)
        Me.pnlQuestionTextEng.Controls.Add(Me.rtxtQuestion)
        Me.pnlQuestionTextEng.Location = New System.Drawing.Point(73, 0)
        Me.pnlQuestionTextEng.Name = "pnlQuestionTextEng"
        Me.pnlQuestionTextEng.Size = New System.Drawing.Size(429, 46)
        Me.pnlQuestionTextEng.TabIndex = 7
        '
        'rtxtQuestion1
        '
        Me.rtxtQuestion1.Anchor = CType((((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom) _
            Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.rtxtQuestion1.BackColor = System.Drawing.Color.White
        Me.rtxtQuestion1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxtQuestion1.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!)
        Me.rtxtQuestion1.Location = New System.Drawing.Point(2, 86)
        Me.rtxtQuestion1.Name = "rtxtQuestion1"
        Me.rtxtQuestion1.ReadOnly = True
        Me.rtxtQuestion1.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtxtQuestion1.Size = New System.Drawing.Size(425, 12)
        Me.rtxtQuestion1.TabIndex = 6
        Me.rtxtQuestion1.Text = ""
        Me.rtxtQuestion1.Visible = False
        '
        'rtxtQuestion
        '
        Me.rtxtQuestion.BackColor = System.Drawing.Color.White
        Me.rtxtQuestion.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.rtxtQuestion.Font = New System.Drawing.Font("Arial Unicode MS", 9.75!)
        Me.rtxtQuestion.Location = New System.Drawing.Point(3, 1)
        Me.rtxtQuestion.Name = "rtxtQuestion"
        Me.rtxtQuestion.ReadOnly = True
        Me.rtxtQuestion.ScrollBars = System.Windows.Forms.RichTextBoxScrollBars.ForcedVertical
        Me.rtxtQuestion.Size = New System.Drawing.Size(424, 41)
        Me.rtxtQuestion.TabIndex = 6
        Me.rtxtQuestion.Text = ""
        '
        'Panel3
        '
        Me.Panel3.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel3.Controls.Add(Me.cmdExpand1)
        Me.Panel3.Controls.Add(Me.cboFontSize1)
        Me.Panel3.Location = New System.Drawing.Point(507, 26)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(90, 21)
        Me.Panel3.TabIndex = 9
        '
        'cmdExpand1
        '
        Me.cmdExpand1.BackgroundImage = My.Resources.Resources.Up
        Me.cmdExpand1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.cmdExpand1.Location = New System.Drawing.Point(48, -2)
        Me.cmdExpand1.Name = "cmdExpand1"
        Me.cmdExpand1.Size = New System.Drawing.Size(43, 24)
        Me.cmdExpand1.TabIndex = 1
        Me.cmdExpand1.UseVisualStyleBackColor = True
        Me.cmdExpand1.Visible = False
        '
        'cboFontSize1
        '
        Me.cboFontSize1.FormattingEnabled = True
        Me.cboFontSize1.Items.AddRange(New Object() {"10", "11", "12", "13", "14", "15", "16"})
        Me.cboFontSize1.Location = New System.Drawing.Point(2, 0)
        Me.cboFontSize1.Name = "cboFontSize1"
        Me.cboFontSize1.Size = New System.Drawing.Size(46, 21)
        Me.cboFontSize1.TabIndex = 0
        Me.cboFontSize1.Visible = False
        '
        'lblQstTitle1
        '
        Me.lblQstTitle1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.lblQstTitle1.ForeColor = System.Drawing.Color.White
        Me.lblQstTitle1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.lblQstTitle1.Location = New System.Drawing.Point(6, 59)
        Me.lblQstTitle1.Name = "lblQstTitle1"
        Me.lblQstTitle1.Size = New System.Drawing.Size(66, 17)
        Me.lblQstTitle1.TabIndex = 8
        Me.lblQstTitle1.Text = "Question:"
        Me.lblQstTitle1.Visible = False
        '
        'Panel2
        '
        Me.Panel2.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Panel2.Location = New System.Drawing.Point(71, 159)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(429, 23)
        Me.Panel2.TabIndex = 10
        Me.Panel2.Visible = False
        '
        'frmPRQuestionFooter
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Maroon
        Me.ClientSize = New System.Drawing.Size(602, 44)
        Me.Controls.Add(Me.Panel2)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlQuestionTextEng)
        Me.Controls.Add(Me.lblQstTitle1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.lblQstTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmPRQuestionFooter"
        Me.ShowInTaskbar = False
        Me.Text = "MS-CIT Exam Footer"
        Me.TopMost = True
        Me.Panel1.ResumeLayout(False)
        Me.pnlQuestionTextEng.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblQstTitle As Label
    Friend WithEvents Panel1 As Panel
    Friend WithEvents cmdExpand As Button
    Friend WithEvents cboFontSize As ComboBox
    Friend WithEvents pnlQuestionTextEng As Panel
    Friend WithEvents rtxtQuestion As RichTextBox
    Friend WithEvents Panel3 As Panel
    Friend WithEvents cmdExpand1 As Button
    Friend WithEvents cboFontSize1 As ComboBox
    Friend WithEvents lblQstTitle1 As Label
    Friend WithEvents Panel2 As Panel
    Friend WithEvents rtxtQuestion1 As RichTextBox
End Class
End Namespace
