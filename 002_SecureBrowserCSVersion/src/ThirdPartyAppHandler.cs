using EvidenceRepository;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using CefSharp;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Centralized class which handles to open and close apps
    /// Provides methods to get list options to open thirty party apps
    /// Provides functionlity to open thirty party apps
    /// </summary>
    public static class ThirdPartyAppHandler
    {
        //Third Pary App Keys
        internal const string TypingTestKey = "TT1.2";
        /// <summary>
        /// Each key is the closingID that CloseApp switches on and the last '|' field of the
        /// matching AppInfo string. USETestKey and DIYTestKey have no case in CloseApp, so closing
        /// with them takes the default branch.
        /// </summary>
        internal const string PracticalTestKey = "PRT1.0";
        internal const string PracticalQCTestKey = "PRTQC1.0";
        internal const string USETestKey = "USE1.0";
        internal const string DIYTestKey = "DIY1.1";
        internal const string CaptureEvidenceTestKey = "CET1.0";

        /// <summary>
        /// To check if any third party app is opened and also to restrict to open another one.
        /// </summary>
        public static bool isThirdPartyAppOpen
        {
            get
            {
                // This is true while any key is in openApps. A key is removed only when CloseApp
                // finishes without an exception.
                if (openApps.Count > 0)
                    return true;
                return false;

            }
        }

        /// <summary>
        /// To hold all opened apps.
        /// </summary>
        public static List<string> openApps = new List<string>();

        /// <summary>
        /// To indicate whether the functionality is initially called back
        /// </summary>
        public static bool iscalledBefore = false;

        /// <summary>
        /// to app info for typing test
        /// </summary>
        public static readonly string TypingTestAppInfo = typeof(ThirdPartyAppHandler).Assembly.GetName().Name + "|" +
                                                    typeof(ThirdPartyAppHandler).FullName + "|" +
                                                    "CloseApp" +
                                                    "|" + TypingTestKey;

        /// <summary>
        /// to app info for practical test
        /// </summary>
        public static readonly string PracticalTestAppInfo = typeof(ThirdPartyAppHandler).Assembly.GetName().Name + "|" +
                                                    typeof(ThirdPartyAppHandler).FullName + "|" +
                                                    "CloseApp" +
                                                    "|" + PracticalTestKey;

        /// <summary>
        /// to app info for practical qc test
        /// </summary>
        public static readonly string PracticalQCTestAppInfo = typeof(ThirdPartyAppHandler).Assembly.GetName().Name + "|" +
                                                    typeof(ThirdPartyAppHandler).FullName + "|" +
                                                    "CloseApp" +
                                                    "|" + PracticalQCTestKey;

        /// <summary>
        /// to app info for capture evidence app
        /// </summary>
        public static readonly string CaptureEvidencesAppInfo = typeof(ThirdPartyAppHandler).Assembly.GetName().Name + "|" +
                                                    typeof(ThirdPartyAppHandler).FullName + "|" +
                                                    "CaptureEvidences" +
                                                    "|" + CaptureEvidenceTestKey;

        /// <summary>
        ///  Does the cleanup routing of third party app and crosschecks if its called from real third party app
        /// </summary>
        /// <param name="openingForm">Form which opens third party app </param>
        /// <param name="closingForm">Form which is third party app </param>
        /// <param name="closingID">key value as of third party app to handle closing functionality</param>
        /// <param name="obj">Its previous functioanlity of passing answer and score</param>
        /// <param name="answerStatus">As of now from each third party app we are receiving boolean value - true--- answered and false--- not answered</param>
        /// <param name="answerJSONText">we are calling "jspracGetAnswer()" script, in case if we are doing th school side and calling back next to load next item</param>
        /// <param name="itemID">Item Id of third party app</param>
        /// <param name="blnPracSaveStatus"> After we are updating result in backend, we receiving statu. based on this status we are performing next operation</param>
        public static void CloseApp(Form openingForm, Form closingForm,string closingID, object obj, bool answerStatus,string answerJSONText,long itemID,bool blnPracSaveStatus)
        {
            // Every case closes the tool form before it shows the main form again. If an exception
            // is thrown, openApps.Remove is skipped and isThirdPartyAppOpen stays true.
            try
            {

                switch (closingID)
                {
                    case TypingTestKey:
                        {
                            // iscalledBefore is true only while a case runs. An exception partway
                            // through leaves it true.
                            iscalledBefore = true;
                            closingForm.Close();
                            // Restricted access is applied again with the configured
                            // guidedAccessReq value once the typing tool is gone.
                            ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                            // On the gateway typing page the marks go to the page script. On any
                            // other page the page reloads and bypasses the cache. obj.ToString()
                            // is placed in the call unquoted, so it must read as a JS value such
                            // as a number.
                            if(Global.Instance.mainForm.webView.Address.Contains("/gateway/GatewayTypingAuth") == true)
                            {
                                Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("sendTypingMarkstoPartner({0})", obj.ToString()));
                            }
                            else
                            {
                                Global.Instance.mainForm.webView.Reload(true);
                            }
                                
                            ((SBMainForm)openingForm).Visible = true;
                            ((SBMainForm)openingForm).wb.Visible = true;
                            ((SBMainForm)openingForm).wb.Enabled = true;
                            iscalledBefore = false;
                        }
                        break;
                    case PracticalTestKey:
                        {
                            iscalledBefore = true;
                            closingForm.Close();
                            ((SBMainForm)openingForm).wb.Visible = true;
                            ((SBMainForm)openingForm).wb.Enabled = true;

                            // Only "1" saves the answer. Any other value, including null, cancels
                            // and reloads the item. answerStatus reaches the page as the string
                            // 'True' or 'False'. The answer JSON is escaped because it sits inside
                            // a single-quoted literal.
                            if (obj != null && obj.ToString() == "1")
                                Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("savePRTQuestionAnswerandNext('{0}','{1}', {2},'{3}')", answerStatus.ToString(), EscapeJsString(answerJSONText), itemID, blnPracSaveStatus));
                            else
                                Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("cancelAndLoadItem('{0}')", itemID));

                            // Here restricted access is applied again only after the page script
                            // has been queued.
                            ApplicationConfiguration.Instance.RestrictedAccess(ApplicationConfiguration.Instance.getConfigSetting<bool>(ApplicationConfiguration.ConfigKey.guidedAccessReq), false);
                            ((SBMainForm)openingForm).Visible = true;
                            openApps.Remove(CaptureEvidenceTestKey);
                            iscalledBefore = false;
                        }
                        break;
                    // The QC case only restores the main form. It runs no page script and does not
                    // reapply restricted access.
                    case PracticalQCTestKey:
                        {
                            iscalledBefore = true;
                            closingForm.Close();
                            ((SBMainForm)openingForm).wb.Visible = true;
                            ((SBMainForm)openingForm).wb.Enabled = true;

                            ((SBMainForm)openingForm).Visible = true;
                            iscalledBefore = false;
                        }
                        break;
                    default:
                        // The remove below still runs for an unknown key and has no effect unless
                        // that key was added.
                        System.Windows.Forms.MessageBox.Show("Sorry!! you have not called this method from authorised source.");
                        break;
                }
                // List.Remove drops only the first match, so a key added twice keeps
                // isThirdPartyAppOpen true.
                openApps.Remove(closingID);
            }
            catch (Exception ex)
            {
                // The loading form is cleared and hidden before logging and rethrowing, so it is
                // not left on screen.
                frmloading.Instance.lblHeader.Text = "";
                frmloading.Instance.lblMsg.Text = "";
                frmloading.Instance.Hide();
                ErrorLogging.WriteErrorLog(ex);
                throw ex;
            }
            finally
            {
                // This block runs on success and on failure. After the typing tool it switches
                // input to the first installed en-US layout. If none is installed, the current
                // language is kept.
                if (closingID == TypingTestKey)
                {
                    foreach (var lang in InputLanguage.InstalledInputLanguages)
                    {
                        InputLanguage language = lang as InputLanguage;
                        if (language.Culture.Name.StartsWith("en-US"))
                        {
                            InputLanguage.CurrentInputLanguage = language;
                            break;
                        }
                    }
                }
            }
        }
        /// <summary>
        /// openingForm, callingForm and obj are ignored. The page always receives "Save" and the
        /// item id.
        /// </summary>
        public static void CaptureEvidences(Form openingForm, Form callingForm, object obj, long itemID)
        {
            Global.Instance.mainForm.webView.ExecuteScriptAsync(string.Format("captureEvidenceOfPractical('{0}','{1}')", "Save", itemID));
        }

        private static string EscapeJsString(string value)
        {
            if (string.IsNullOrEmpty(value))
                return "";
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
                    // U+2028 and U+2029 end a string literal in older JS engines, so they are
                    // escaped as well.
                    case '\u2028': sb.Append("\\u2028"); break;
                    case '\u2029': sb.Append("\\u2029"); break;
                    default:
                        if (c < ' ')
                            sb.AppendFormat("\\u{0:x4}", (int)c);
                        else
                            sb.Append(c);
                        break;
                }
            }
            return sb.ToString();
        }
    }
}
