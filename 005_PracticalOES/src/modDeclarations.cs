/*
 * Holds program-wide state as public static fields that forms read and write directly: candidate
 * and exam identifiers, the current skill step, Office automation handles, the shared error logger
 * and return URLs. It also has one helper that treats textual null values as missing. Nothing here
 * sets an order of initialization. Each field starts at its type default unless given a value, so
 * readers must cope with zero, false or null until other code assigns it.
 */
using System.Data;
using System.Windows.Forms;
using Microsoft.Office.Interop;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace PracticalOES
{
    [StandardModule()]
    sealed class modDeclarations
    {
        public static long ceid;
        public static string candCode;
        public static string languageID;
        public static string clientURL;
        public static long itemID;
        public static long candidateExamItemID;
        public static long examEventID;
        public static string oesAppUrl;
        public static double marksPerItem;
        public static double negativeMarksPerItem;
        public static string g_strLanguage;
        public static string g_strEnrolmentNo;
        public static string appCloseReason;
        public static long itemLanguageID;
        public static string csFileName;
        public static string practicalType;
        /// <summary>
        /// Counts completed skill steps. The success form adds one with checked arithmetic each
        /// time a non-final step is shown, so it throws instead of wrapping past 32767.
        /// </summary>
        public static short currentSkillStep;
        public static string strSubjectCategory;
        public static int elapsedTime;
        public static string r_parametrs;
        public static int totalTime;
        public static string r_laggrID;
        public static DataSet useDataset;
        public static short excelRowRange;
        public static short excelColRange;
        public static string eraReturnUrl;
        /// <summary>
        /// The success form shows this prompt once it has scrolled off the top of the screen, so it
        /// must be assigned before such a form is displayed.
        /// </summary>
        public static use_ClickHere clickhere;
        public static string fullStatusReturnUrl;
        public static Microsoft.Office.Interop.Word.Application interop_MSWord;
        public static Microsoft.Office.Interop.Excel.Application interop_MSExcel;
        public static Microsoft.Office.Interop.PowerPoint.Application interop_MSPowerPoint;
        public static Microsoft.Office.Interop.Outlook.Application interop_MSOutlook;
        public static string DefaultWallPaper;
        public static bool isQCMode = false;
        public static bool blReloadPracticalQuestion;
        public static int intCountReloadPRQuestions;
        public static string g_strLanguage_Multi;
        /// <summary>
        /// Created once when the type loads; the forms write failures here before rethrowing them.
        /// </summary>
        public static ErrorLogger use_objLog = new ErrorLogger();
        public static string destFilePath;
        public static string destFileName;
        public static string ePortfolioPath;
        public static string finalOutputImg;
        /// <summary>
        /// Reset to false whenever the success form closes.
        /// </summary>
        public static bool clicked;
        public static string candID;
        public static string sessionId;
        public static string csrfToken;
        public static bool finalansStatus = false;
        internal readonly static string salt = "SALT_PLACEHOLDER";

        /// <summary>
        /// Returns true when the lowercased value is exactly "null" or is empty: "NULL" and "" both
        /// give true, while " null" with a leading space gives false. The non-short-circuit |
        /// always evaluates both comparisons.
        /// </summary>
        public static bool IsDBNull(string value)
        {
            if (Operators.CompareString(Strings.LCase(value), "null", false) == 0 | Operators.CompareString(Strings.LCase(value), "", false) == 0)
            {
                return true;
            }
            else
            {
                return false;
            }
        }

    }
}
