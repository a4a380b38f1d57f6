' Shows an exam question in a strip along the bottom of the exam window, sized from the height and
' width given to the constructor. Load places the strip and fills one or two rich text boxes
' according to g_strLanguage and g_strLanguage_Multi. Arabic text is laid out right to left, and
' when g_strLanguage_Multi is "T" the same question also appears in rtxtQuestion1. Both expand
' buttons share one state held in cmdExpand.Tag, where "UP" means collapsed and "DN" means grown
' to 200 pixels. Collapsing restores the height and top saved in Load, so Load must run before
' either button is clicked.
Namespace PracticalOES
Public Class frmPRQuestionFooter

    ''' <summary>
    ''' Exam window size from the constructor; the strip's Top is this height minus the strip's own
    ''' height, which keeps it on the bottom edge.
    ''' </summary>
    Private intExamFormHeight As Integer
    Private intExamFormWidth As Integer
    Private strQuestionText As String
    ''' <summary>
    ''' Collapsed height and top, captured in Load and restored when collapsing.
    ''' </summary>
    Private intHeight As Integer
    Private intTop As Integer
    ''' <summary>
    ''' Panel height captured in Load and restored on collapse.
    ''' </summary>
    Private intPanelQuestionHeight As Integer

    Sub New(intExHeight As Integer, intExWidth As Integer, strQstText As String)

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        intExamFormHeight = intExHeight
        intExamFormWidth = intExWidth
        ' The question arrives HTML-encoded, so entities such as &amp; become plain characters
        ' before display.
        strQuestionText = Net.WebUtility.HtmlDecode(strQstText)

    End Sub

    Private Sub frmPRQuestionFooter_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        ' Example: with a 768-pixel exam height and a 60-pixel strip, Top becomes 708, so the
        ' strip's bottom meets the window's bottom.
        Me.Top = intExamFormHeight - Me.Height
        Me.Left = 0
        Me.Width = intExamFormWidth
        ' The strip starts collapsed, and both click handlers read this tag to decide which way to
        ' toggle.
        cmdExpand.Tag = "UP"

        cboFontSize.Font = New Font("Tahoma", 10, FontStyle.Bold)
        ' Moving from no selection to index 2 raises SelectedIndexChanged, which applies that font
        ' size and width first; the English, Marathi and Hindi branch below then overrides the
        ' font with 12 point.
        cboFontSize.SelectedIndex = 2
        ' Saved after positioning, so a collapse returns to exactly this layout.
        intHeight = Me.Height
        intTop = Me.Top

        intPanelQuestionHeight = pnlQuestionTextEng.Height
        ' The box takes the width left after the title label, less a 120-pixel margin. Example:
        ' 1024 - 100 - 120 = 804. Arabic alone narrows the margin to 10, and bilingual Arabic uses
        ' 105.
        rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 120

        If g_strLanguage = "Arabic" And g_strLanguage_Multi = "" Then
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 10
        End If

        ' A language not matched by any branch leaves both boxes empty.
        If g_strLanguage = "English" Or g_strLanguage = "Marathi" Or g_strLanguage = "Hindi" Then
            rtxtQuestion.Text = strQuestionText.Trim()
            rtxtQuestion.Font = New System.Drawing.Font("Tahoma", 12)
            lblQstTitle1.Visible = False
            cboFontSize1.Visible = False
            cmdExpand1.Visible = False
            rtxtQuestion1.Visible = False
        ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "" Then
            rtxtQuestion.Text = strQuestionText.ToString.Trim()
            rtxtQuestion.RightToLeft = RightToLeft.Yes
            rtxtQuestion1.Visible = False
            cmdExpand1.Visible = False
            cboFontSize1.Visible = False
            Panel2.Visible = False
        ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
            rtxtQuestion.Text = strQuestionText.ToString.Trim()
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 105
            rtxtQuestion.RightToLeft = RightToLeft.Yes
            rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right
            rtxtQuestion1.Text = strQuestionText.ToString.Trim()
            rtxtQuestion1.RightToLeft = RightToLeft.Yes
            rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right
            ' Lines wrap at 920 pixels, or at the control's width when it is narrower.
            rtxtQuestion.RightMargin = Math.Min(920, rtxtQuestion.ClientSize.Width)
            rtxtQuestion1.Visible = True
            cmdExpand1.Visible = False
        End If

    End Sub

    ''' <summary>
    ''' Toggles the strip between its collapsed and expanded states, then refills the boxes for the
    ''' current language.
    ''' </summary>
    Private Sub cmdExpand_Click(sender As Object, e As EventArgs) Handles cmdExpand.Click

        If cmdExpand.Tag Is "UP" Then
            cmdExpand.Tag = "DN"
            cmdExpand.BackgroundImage = My.Resources.down
            ' Width stays the same and only the height grows.
            Me.Size = New System.Drawing.Size(Me.Width, 200)
            ' Top is recomputed after the resize, for example 768 - 200 = 568, so the taller strip
            ' grows upward instead of past the bottom.
            Me.Top = intExamFormHeight - Me.Height
            ' The panel stays 8 pixels shorter than the expanded strip.
            pnlQuestionTextEng.Height = Me.Height - 8

            If g_strLanguage = "English" Or g_strLanguage = "Marathi" Or g_strLanguage = "Hindi" Then
                rtxtQuestion.Text = strQuestionText.ToString.Trim()
                cmdExpand1.Visible = False
                rtxtQuestion1.Visible = False
                Panel2.Visible = False

            ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "" Then
                ' Arabic alone reapplies the size chosen in cboFontSize when expanding.
                rtxtQuestion.Font = New System.Drawing.Font("Tahoma", CInt(cboFontSize.Text))
                rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 120
                rtxtQuestion.Text = strQuestionText.ToString.Trim()
                rtxtQuestion.RightToLeft = RightToLeft.Yes
                rtxtQuestion1.Visible = False
                cmdExpand1.Visible = False
                cboFontSize1.Visible = False
                Panel2.Visible = False
            ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
                rtxtQuestion.Text = strQuestionText.ToString.Trim()
                rtxtQuestion.RightToLeft = RightToLeft.Yes
                rtxtQuestion1.RightToLeft = RightToLeft.Yes
                rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right
                rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right
                rtxtQuestion1.Text = strQuestionText.ToString.Trim()
                rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 105
                rtxtQuestion1.Visible = True
                cmdExpand1.Visible = False
            End If


        ElseIf cmdExpand.Tag Is "DN" Then
            cmdExpand.Tag = "UP"
            cmdExpand.BackgroundImage = My.Resources.Up
            Me.BackColor = Color.Maroon
            Me.Top = intTop
            Me.Size = New System.Drawing.Size(Me.Width, intHeight)
            pnlQuestionTextEng.Height = intPanelQuestionHeight
            rtxtQuestion.Text = strQuestionText
            rtxtQuestion1.Visible = False
            ' The width is reset to the 120-pixel margin first, and bilingual Arabic then switches
            ' it to its own 105-pixel margin.
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 120

            If g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
                rtxtQuestion.Text = strQuestionText.ToString.Trim()
                rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 105
                rtxtQuestion1.Text = strQuestionText.ToString.Trim()
                rtxtQuestion1.Visible = True
            End If
        End If

    End Sub
    ''' <summary>
    ''' Applies the chosen size to rtxtQuestion and recomputes its width. It then hides the second
    ''' box and its controls, and shows rtxtQuestion1 again, at the same size, only for bilingual
    ''' Arabic.
    ''' </summary>
    Private Sub cboFontSize_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFontSize.SelectedIndexChanged

        rtxtQuestion.Font = New System.Drawing.Font("Tahoma", CInt(cboFontSize.Text))

        If g_strLanguage = "Arabic" And g_strLanguage_Multi <> "T" Then
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 120
        ElseIf (g_strLanguage = "English" Or g_strLanguage = "Marathi" Or g_strLanguage = "Hindi") And g_strLanguage_Multi <> "T" Then
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 120
        ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
            rtxtQuestion.Width = Me.Width - lblQstTitle.Width - 105
        End If
        cmdExpand1.Visible = False
        rtxtQuestion1.Visible = False
        cboFontSize1.Visible = False
        If g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
            rtxtQuestion1.Font = New System.Drawing.Font("Tahoma", CInt(cboFontSize.Text))
            rtxtQuestion.SelectionAlignment = HorizontalAlignment.Right
            rtxtQuestion1.SelectionAlignment = HorizontalAlignment.Right
            rtxtQuestion1.Visible = True
            cmdExpand1.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' The second combo sizes only rtxtQuestion1, independently of the first.
    ''' </summary>
    Private Sub cboFontSize1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboFontSize1.SelectedIndexChanged
        rtxtQuestion1.Font = New System.Drawing.Font("Tahoma", CInt(cboFontSize1.Text))
    End Sub

    ''' <summary>
    ''' Changes the same state in cmdExpand.Tag, so either button undoes the other's last toggle.
    ''' Apart from the shared resize, it touches only rtxtQuestion1's text and visibility.
    ''' </summary>
    Private Sub cmdExpand1_Click(sender As Object, e As EventArgs) Handles cmdExpand1.Click
        If cmdExpand.Tag Is "UP" Then
            cmdExpand.Tag = "DN"
            cmdExpand.BackgroundImage = My.Resources.down
            Me.Size = New System.Drawing.Size(Me.Width, 200)
            Me.Top = intExamFormHeight - Me.Height
            pnlQuestionTextEng.Height = Me.Height - 8


            If g_strLanguage = "English" Or g_strLanguage = "Marathi" Or g_strLanguage = "Hindi" Then
                rtxtQuestion1.Visible = False
            ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "" Then
                rtxtQuestion1.Visible = False
            ElseIf g_strLanguage = "Arabic" And g_strLanguage_Multi = "T" Then
                ' Only bilingual Arabic keeps rtxtQuestion1 and refills it. The other languages
                ' hide it.
                rtxtQuestion1.Text = strQuestionText.Trim()
            End If

        ElseIf cmdExpand.Tag Is "DN" Then
            cmdExpand.Tag = "UP"
            cmdExpand.BackgroundImage = My.Resources.Up
            Me.BackColor = Color.Maroon
            Me.Top = intTop
            Me.Size = New System.Drawing.Size(Me.Width, intHeight)
            pnlQuestionTextEng.Height = intPanelQuestionHeight
            ' On collapse the second box is refilled, but its visibility is left as it was.
            rtxtQuestion1.Text = strQuestionText
        End If
    End Sub
End Class
End Namespace
