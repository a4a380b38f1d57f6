/*
 * Closes external test apps and hands control back to the main browser form. Callers pass a key,
 * and CloseApp switches on it: it closes the app's form and, depending on the case, re-locks the
 * browser, runs a script in the web view and shows the main form again. It then removes the key
 * from openApps. The AppInfo strings pack this assembly's name, this type's full name, a method
 * name and a key, separated by "|". iscalledBefore is true only while a close is in progress.
 * EscapeJsString prepares answer text for a quoted script argument.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using System.Reflection;
using Secure_Browser_CS_Version.Authenticate;
using EvidenceRepository;
using CefSharp;
using Secure_Browser_CS_Version.Common.Repositories.Config;
using Secure_Browser_CS_Version.Common.Repositories.PersistData;

namespace Secure_Browser_CS_Version
{
    public static class ThirdPartyAppHandler
    {
        #region Application Key
        /// <summary>
        /// These values are matched by the CloseApp switch. USETestKey and DIYTestKey have no case
        /// there, so passing either one reaches the default message.
        /// </summary>
        internal const string TypingTestKey = "TT1.2";
        internal const string PracticalTestKey = "PRT1.0";
        internal const string PracticalQCTestKey = "PRTQC1.0";
        internal const string USETestKey = "USE1.0";
        internal const string DIYTestKey = "DIY1.1";
        internal const string CaptureEvidenceTestKey = "CET1.0";
        #endregion

        #region Public Properties

        /// <Summary>
        ///  to check app is already open or not
        /// </Summary>
        public static bool isThirdPartyAppOpen
        {
            get
            {
                // True while any key remains in the list. List.Remove takes out only the first
                // match, so a key added twice needs two closes before this turns false.
                if (openApps.Count > 0)
                    return true;
                return false;
            }
        }

        #endregion

        #region Public Fields
        /// <summary>
        /// CloseApp removes the key it closes from this list.
        /// </summary>
        public static List<string> openApps = new List<string>(); 
        #endregion

        #region Public Fields
        /// <summary>
        /// CloseApp sets this to true at the start of each known case and back to false at the end.
        /// If an exception is thrown in between, the catch does not reset it, so it stays true.
        /// </summary>
        public static bool iscalledBefore=false;
        #endregion

        #region Methods

        /// <summary>
        /// The result has the form "&lt;assembly
        /// name&gt;|Secure_Browser_CS_Version.ThirdPartyAppHandler|CloseApp|TT1.2".
        /// </summary>
        public static readonly string TypingTestAppInfo = string.Concat(typeof(ThirdPartyAppHandler).Assembly.GetName().Name, "|", typeof(ThirdPartyAppHandler).FullName, "|CloseApp|" + TypingTestKey);
        public static readonly string PracticalTestAppInfo = string.Concat(typeof(ThirdPartyAppHandler).Assembly.GetName().Name, "|", typeof(ThirdPartyAppHandler).FullName, "|CloseApp|" + PracticalTestKey);
        public static readonly string PracticalQCTestAppInfo = string.Concat(typeof(ThirdPartyAppHandler).Assembly.GetName().Name, "|", typeof(ThirdPartyAppHandler).FullName, "|CloseApp|" + PracticalQCTestKey);
        /// <summary>
        /// Unlike the other three, this one names CaptureEvidences as its method.
        /// </summary>
        public static readonly string CaptureEvidencesAppInfo = string.Concat(typeof(ThirdPartyAppHandler).Assembly.GetName().Name, "|", typeof(ThirdPartyAppHandler).FullName, "|CaptureEvidences|" + CaptureEvidenceTestKey);

        /// <summary>
        /// The meaning of obj depends on the key. For the typing key it is the result passed to the
        /// page. For the practical key, the string "1" means save and anything else means cancel.
        /// </summary>
        public static void CloseApp(Form openingForm, Form closingForm, string closingID, object obj, bool answerStatus, string answerJSONText, long itemID,bool blnPracSaveStatus)
        {
            try
            {
                switch (closingID)
                {
                    case TypingTestKey:

                        //closing app resources
                        iscalledBefore = true;
                        closingForm.Close();
                        //lock browser
                        ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                        //if launched from trainings authentication page
                        if (Global.Instance.mainForm.webView.Address.Contains("/gateway/GatewayTypingAuth"))
                        {

                            // obj.ToString() goes into the call without quotes, so it must already
                            // be valid script. A null obj throws here and ends up in the catch.
                            Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("sendTypingMarkstoPartner({0})", obj.ToString()));
                        }
                        else
                        {
                            //reload the browser
                            Global.Instance.mainForm.webView.Reload(true);
                        }

                        ((SBMainForm)openingForm).Visible = true;
                        ((SBMainForm)openingForm).wb.Visible = true;
                        ((SBMainForm)openingForm).wb.Enabled = true;
                        iscalledBefore = false;
                        break;

                    case PracticalTestKey:
                        //closing app resources
                        iscalledBefore = true;
                        closingForm.Close();
                        ((SBMainForm)openingForm).wb.Visible = true;
                        ((SBMainForm)openingForm).wb.Enabled = true;

                        // A null obj falls to the cancel branch instead of throwing.
                        if (obj != null && obj.ToString() == "1")
                        {
                            // For example, answerStatus true, itemID 42 and blnPracSaveStatus
                            // false produce savePRTQuestionAnswerandNext('True','<escaped json>',
                            // 42,'False'), because bool.ToString gives "True" or "False".
                            Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("savePRTQuestionAnswerandNext('{0}','{1}', {2},'{3}')", answerStatus.ToString(), EscapeJsString(answerJSONText ?? ""), itemID, blnPracSaveStatus));

                        }
                        else
                        {
                            Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("cancelAndLoadItem('{0}')", itemID));
                        }

                        //lock browser
                        ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                        ((SBMainForm)openingForm).Visible = true;

                        iscalledBefore = false;
                        break;

                    // This case runs no script and does not call RestrictedAccess. It only closes
                    // the form and shows the main form again.
                    case PracticalQCTestKey:
                        //closing app resources
                        iscalledBefore = true;
                        closingForm.Close();
                        ((SBMainForm)openingForm).wb.Visible = true;
                        ((SBMainForm)openingForm).wb.Enabled = true;
                        ((SBMainForm)openingForm).Visible=true;
                        iscalledBefore = false;
                        break;

                    default:
                        // An unknown key still continues to openApps.Remove below.
                        MessageBox.Show("Sorry!! you have not called this method from authorised source.");
                        break;

                }
                // This step is skipped when any case throws, so the key then stays in openApps.
                openApps.Remove(closingID);
            }
            catch (Exception e)
            {
                // The loading form is cleared and hidden and the error is logged before
                // rethrowing, so the finally block still runs.
                frmloading.Instance.lblHeader.Text = "";
                frmloading.Instance.lblMsg.Text = "";
                frmloading.Instance.Hide();
                ErrorLogging.WriteErrorLog(e);
                throw e;
            }
            finally
            {
                // This runs on success and on failure. It switches input to the first installed
                // layout named "US" and leaves the language unchanged if none is found.
                if (closingID == TypingTestKey)
                {
                    foreach (InputLanguage lg in InputLanguage.InstalledInputLanguages)
                    {
                        if (lg.LayoutName == "US")
                        {
                            InputLanguage.CurrentInputLanguage = lg;
                            break;
                        }

                    }
                }
            }
        }
        /// <summary>
        /// Sends a capture request for the item with the fixed action "Save". For example, itemID 7
        /// gives captureEvidenceOfPractical('Save','7').
        /// </summary>
        public static void CaptureEvidences(Form openingForm, Form callingForm, object obj, long itemID)
        {
            Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("captureEvidenceOfPractical('{0}','{1}')", "Save", itemID));

        }

        private static string EscapeJsString(string value)
        {
            var sb = new StringBuilder(value.Length);
            foreach (char c in value)
            {
                switch (c)
                {
                    case '\\': sb.Append("\\\\"); break;
                    case '\'': sb.Append("\\'"); break;
                    case '"': sb.Append("\\\""); break;
                    case '\n': sb.Append("\\n"); break;
                    case '\r': sb.Append("\\r"); break;
                    case '\t': sb.Append("\\t"); break;
                    default:
                        if (c < 0x20 || c == '\u2028' || c == '\u2029' || c == '<' || c == '>')
                            sb.AppendFormat("\\u{0:x4}", (int)c);
                        else
                            sb.Append(c);
                        break;
                }
            }
            return sb.ToString();
        }

        #endregion

    }
}
