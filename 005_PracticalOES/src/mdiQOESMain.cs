/*
 * Serves as the startup MDI form: on load it fills static modDeclarations fields with fixed
 * session values, registers itself as ApplicationCloser's opening form, then constructs
 * ApplicationStart and hides itself.
 */
using System;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    public partial class mdiQOESMain : Form
    {
        public mdiQOESMain()
        {
            FormClosing += mdiMSCITMain_FormClosing;
            Load += mdiMSCITMain_Load;
            objGen = new clsGeneral();
            InitializeComponent();
        }

        /// <summary>
        /// Sets Cancel on every FormClosing event, whatever the close reason, so each close request
        /// on this form is refused.
        /// </summary>
        private void mdiMSCITMain_FormClosing(object sender, FormClosingEventArgs e)
        {
            e.Cancel = true;
        }

        //#########################################################
        // Form Load Event
        //#########################################################
        private void mdiMSCITMain_Load(object sender, EventArgs e)
        {
            modTaskbar.TaskbarShow();
            // Fixed session values are stored in static modDeclarations fields, where any other
            // form can reach them without being passed this form.
            modDeclarations.oesAppUrl = "http://203.0.113.10:80/";
            modDeclarations.languageID = "ec0f0fd4-dbe6-446b-be59-a6edea276479";
            modDeclarations.ceid = 771188738;
            modDeclarations.itemID = 343992;
            modDeclarations.candidateExamItemID = 4944;
            modDeclarations.g_strEnrolmentNo = "candidate.b76__1";
            modDeclarations.candID = Conversions.ToString(132);
            modDeclarations.g_strLanguage = "English";
            modDeclarations.examEventID = 14;

            modDeclarations.marksPerItem = 1;
            modDeclarations.negativeMarksPerItem = 0;
            // use_ClickHere positions itself from OpeningForm's Width and Height, so this must be
            // set before that form loads.
            ApplicationCloser.Instance.OpeningForm = this;
            modDeclarations.practicalType = "prc";
            modDeclarations.itemLanguageID = 366871;
            object openingForm = this;
            // All the modDeclarations values and OpeningForm are assigned before this constructor
            // runs.
            var withBlock = new ApplicationStart(ref openingForm);
            this.Hide();
            this.Close();
        }
    }
}
