Imports System

Namespace PracticalOES
<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class use_frmPerformPractical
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
        Me.lblExit = New System.Windows.Forms.Label()
        Me.lblQuestion = New System.Windows.Forms.Label()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.pnlExit = New System.Windows.Forms.Panel()
        Me.pnlExit.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblExit
        '
        Me.lblExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(210, Byte), Integer), CType(CType(34, Byte), Integer), CType(CType(2, Byte), Integer))
        Me.lblExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.lblExit.Font = New System.Drawing.Font("Tahoma", 11.25!, System.Drawing.FontStyle.Bold)
        Me.lblExit.ForeColor = System.Drawing.Color.Transparent
        Me.lblExit.Location = New System.Drawing.Point(828, 0)
        Me.lblExit.Name = "lblExit"
        Me.lblExit.Size = New System.Drawing.Size(26, 26)
        Me.lblExit.TabIndex = 2
        Me.lblExit.Text = "X"
        Me.lblExit.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblQuestion
        '
        Me.lblQuestion.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.lblQuestion.Font = New System.Drawing.Font("Calibri", 10.0!, System.Drawing.FontStyle.Bold)
        Me.lblQuestion.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblQuestion.Location = New System.Drawing.Point(87, 5)
        Me.lblQuestion.Name = "lblQuestion"
        Me.lblQuestion.Size = New System.Drawing.Size(640, 18)
        Me.lblQuestion.TabIndex = 13
        Me.lblQuestion.Text = "Do not close the open document. If you want to close the application, click the '" &
    " X ' button."
        '
        'lblTitle
        '
        Me.lblTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.lblTitle.Font = New System.Drawing.Font("Calibri", 11.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblTitle.ForeColor = System.Drawing.Color.FromArgb(CType(CType(37, Byte), Integer), CType(CType(49, Byte), Integer), CType(CType(63, Byte), Integer))
        Me.lblTitle.Location = New System.Drawing.Point(5, 3)
        Me.lblTitle.Name = "lblTitle"
        Me.lblTitle.Size = New System.Drawing.Size(89, 19)
        Me.lblTitle.TabIndex = 10
        Me.lblTitle.Text = "Instructions : "
        '
        'pnlExit
        '
        Me.pnlExit.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(236, Byte), Integer), CType(CType(134, Byte), Integer))
        Me.pnlExit.Controls.Add(Me.lblExit)
        Me.pnlExit.Controls.Add(Me.lblQuestion)
        Me.pnlExit.Controls.Add(Me.lblTitle)
        Me.pnlExit.Location = New System.Drawing.Point(1, -1)
        Me.pnlExit.Name = "pnlExit"
        Me.pnlExit.Size = New System.Drawing.Size(859, 26)
        Me.pnlExit.TabIndex = 18
        '
        'use_frmPerformPractical
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.LightCyan
        Me.ClientSize = New System.Drawing.Size(860, 30)
        Me.Controls.Add(Me.pnlExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "use_frmPerformPractical"
        Me.ShowInTaskbar = False
        Me.Text = "ZALVANIX Exam Header"
        Me.TopMost = True
        Me.TransparencyKey = System.Drawing.Color.LightCyan
        Me.pnlExit.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblExit As System.Windows.Forms.Label
    Friend WithEvents lblQuestion As System.Windows.Forms.Label
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents pnlExit As System.Windows.Forms.Panel
End Class
End Namespace
