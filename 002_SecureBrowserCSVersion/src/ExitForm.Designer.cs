namespace Secure_Browser_CS_Version
{
    partial class ExitForm
    {
        private System.Windows.Forms.Label lblHead;
        private System.Windows.Forms.Label lblQuestion;
        private System.Windows.Forms.Button btnCloseYes;
        private System.Windows.Forms.Button btnCloseNo;

        private void InitializeComponent()
        {
            this.lblHead = new System.Windows.Forms.Label();
            this.lblQuestion = new System.Windows.Forms.Label();
            this.btnCloseYes = new System.Windows.Forms.Button();
            this.btnCloseNo = new System.Windows.Forms.Button();
            this.SuspendLayout();
            // 
            // lblHead
            // 
            this.lblHead.BackColor = System.Drawing.Color.SteelBlue;
            this.lblHead.Font = new System.Drawing.Font("Arial", 12F, System.Drawing.FontStyle.Bold);
            this.lblHead.ForeColor = System.Drawing.Color.White;
            this.lblHead.Location = new System.Drawing.Point(0, 0);
            this.lblHead.Name = "lblHead";
            this.lblHead.Size = new System.Drawing.Size(360, 40);
            this.lblHead.Text = "EXAM CLIENT";
            this.lblHead.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // lblQuestion
            // 
            this.lblQuestion.Font = new System.Drawing.Font("Arial", 10F);
            this.lblQuestion.Location = new System.Drawing.Point(0, 50);
            this.lblQuestion.Name = "lblQuestion";
            this.lblQuestion.Size = new System.Drawing.Size(360, 30);
            this.lblQuestion.Text = "Do you want to exit EXAM CLIENT?";
            this.lblQuestion.TextAlign = System.Drawing.ContentAlignment.MiddleCenter;
            // 
            // btnCloseYes
            // 
            this.btnCloseYes.Location = new System.Drawing.Point(95, 95);
            this.btnCloseYes.Name = "btnCloseYes";
            this.btnCloseYes.Size = new System.Drawing.Size(80, 30);
            this.btnCloseYes.Text = "Yes";
            this.btnCloseYes.Click += new System.EventHandler(this.btnCloseYes_Click);
            // 
            // btnCloseNo
            // 
            this.btnCloseNo.Location = new System.Drawing.Point(185, 95);
            this.btnCloseNo.Name = "btnCloseNo";
            this.btnCloseNo.Size = new System.Drawing.Size(80, 30);
            this.btnCloseNo.Text = "No";
            this.btnCloseNo.Click += new System.EventHandler(this.btnCloseNo_Click);
            // 
            // ExitForm
            // 
            this.BackColor = System.Drawing.Color.White;
            this.ClientSize = new System.Drawing.Size(360, 140);
            this.Controls.Add(this.btnCloseNo);
            this.Controls.Add(this.btnCloseYes);
            this.Controls.Add(this.lblQuestion);
            this.Controls.Add(this.lblHead);
            this.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None;
            this.Name = "ExitForm";
            this.ShowInTaskbar = false;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.TopMost = true;
            this.ResumeLayout(false);
        }
    }
}
