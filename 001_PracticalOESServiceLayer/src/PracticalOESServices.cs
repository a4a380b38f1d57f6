/*
 * Client helpers for a practical-exam server, plus local file encryption and a screen capture.
 * Each request method builds a query-string URL on appURL, POSTs an empty body, attaches the
 * session and CSRF cookies through setRequestedSessioninCookie, and turns an XML reply into a
 * DataSet or a plain-text reply into a bool. The isQCMode flag given at construction picks
 * "practicalGateway/" paths keyed by item and language, or "practical/" paths keyed by candidate
 * and exam ids. setCookie and setCsrfCookie must both be called before any request, or requests go
 * out with no cookies. The request, response, stream, xml and uri fields are overwritten by every
 * call, so one instance holds only the last call's state.
 */
using System;
using System.Data;
using System.Drawing.Imaging;
using System.IO;
using System.Linq;
using System.Net;
using System.Windows.Forms;
using System.Xml;

namespace PracticalOESServiceLayer
{
    public class PracticalOESServices
    {
        private Cookie authCookie = null; 
        /// <summary>
        /// Shared by all request methods; each call replaces these rather than using locals.
        /// </summary>
        private HttpWebRequest webRequest = null; 
        private HttpWebResponse clientResponse = null;
        private Stream varStream = null;
        private string xml = "";
        private Uri uri = null;
        private bool isQCMode = false;
        private Cookie csrfCookie = null;
        /// <summary>
        /// Hidden so every instance has to choose a mode through the public constructor.
        /// </summary>
        private PracticalOESServices() { }
        public PracticalOESServices(bool isQCMode) {
            this.isQCMode = isQCMode;
        }
        public DataSet getPracticalQuestionbyID(string appURL, long fkItemID, string languageID,
            long itemLanguageID)
        {
            DataSet PracticalQuestionForID = new DataSet();
            StreamReader reader = null;
            string paramaters = string.Empty;
            // In QC mode languageID is ignored and itemLanguageID is sent; otherwise languageID
            // goes as fkLanguageID and itemLanguageID is unused.
            if (isQCMode)
            {
                uri = new Uri(appURL + "practicalGateway/getPracticalQuestionbyID?fkItemID=" + fkItemID + "&itemLanguageID=" + itemLanguageID);
            }
            else
            {
                uri = new Uri(appURL + "practical/getPracticalQuestionbyID?fkItemID=" + fkItemID + "&fkLanguageID=" + languageID);
            }
            // Any failure here, whether network, HTTP status or XML parsing, is caught below, so
            // the caller gets an empty or partly filled DataSet rather than an exception.
            try
            {
                webRequest = WebRequest.Create(uri) as HttpWebRequest;
                webRequest.Method = "POST";
                webRequest.ContentType = "text/xml";
                webRequest.ContentLength = 0;
                setRequestedSessioninCookie(webRequest, uri);
                clientResponse = (HttpWebResponse)webRequest.GetResponse();
                if (clientResponse.StatusCode == HttpStatusCode.OK)
                {
                    varStream = clientResponse.GetResponseStream();
                    reader = new StreamReader(varStream);
                    xml = reader.ReadToEnd();
                    // An empty body leaves the DataSet with no tables instead of making ReadXml
                    // fail on empty input.
                    if (xml != "")
                    {
                        // Setting XmlResolver to null stops the reader from fetching external
                        // entities or DTDs named in the server's XML.
                        PracticalQuestionForID.ReadXml(new XmlTextReader(new StringReader(xml)) { XmlResolver = null });
                    }
                }
                clientResponse.Close();
            }
            catch (Exception ex)
            {
                string abc = ex.Message;
            }
            return PracticalQuestionForID;
        }

        public DataSet getPracticalPreLoadSettings(string appURL, long candId, long candidateExamId, long candidateExamItemId, long fkItemID,
           long itemLanguageID)
        {
            DataSet PracticalQuestionForID = new DataSet();
            StreamReader reader = null;
            // QC mode sends only item and language ids; the normal path sends only candidate and
            // exam ids, so half of the parameters are unused in each mode.
            if (isQCMode)
            {
                uri = new Uri(appURL + "practicalGateway/getPracticalPreLoadSettings?fkItemID=" + fkItemID + "&itemLanguageID=" + itemLanguageID);
            }
            else
            {
                uri = new Uri(appURL + "practical/getPracticalPreLoadSettings?candId=" + candId + "&candidateExamId=" + candidateExamId + "&candidateExamItemId=" + candidateExamItemId);
            }
            // Unlike getPracticalQuestionbyID there is no try block here, so WebException and XML
            // errors reach the caller.
            webRequest = WebRequest.Create(uri) as HttpWebRequest;
            webRequest.Method = "POST";
            webRequest.ContentType = "text/xml";
            webRequest.ContentLength = 0;
            setRequestedSessioninCookie(webRequest, uri);
            clientResponse = (HttpWebResponse)webRequest.GetResponse();
            if (clientResponse.StatusCode == HttpStatusCode.OK)
            {
                varStream = clientResponse.GetResponseStream();
                reader = new StreamReader(varStream);
                xml = reader.ReadToEnd();
                if (xml != "")
                {
                    PracticalQuestionForID.ReadXml(new XmlTextReader(new StringReader(xml)) { XmlResolver = null });
                }
            }
            clientResponse.Close();
            return PracticalQuestionForID;
        }

        public DataSet checkPracticalAnswer(string appURL, long candidateExamId, long candidateExamItemId, long fkItemID,
                   long itemLanguageID)
        {
            DataSet PracticalQuestionForID = new DataSet();
            StreamReader reader = null;
            if (isQCMode)
            {
                uri = new Uri(appURL + "practicalGateway/checkPracticalAnswer?fkItemID=" + fkItemID + "&itemLanguageID=" + itemLanguageID);
            }
            else {
                // Outside QC mode fkItemID and itemLanguageID are ignored.
                uri = new Uri(appURL + "practical/checkPracticalAnswer?candidateExamId=" + candidateExamId + "&candidateExamItemId=" + candidateExamItemId);
            }
            webRequest = WebRequest.Create(uri) as HttpWebRequest;
            webRequest.Method = "POST";
            webRequest.ContentType = "text/xml";
            webRequest.ContentLength = 0;
            setRequestedSessioninCookie(webRequest, uri);
            clientResponse = (HttpWebResponse)webRequest.GetResponse();
            if (clientResponse.StatusCode == HttpStatusCode.OK)
            {
                varStream = clientResponse.GetResponseStream();
                reader = new StreamReader(varStream);
                xml = reader.ReadToEnd();
                if (xml != "")
                {
                    PracticalQuestionForID.ReadXml(new XmlTextReader(new StringReader(xml)) { XmlResolver = null });
                }
            }
            clientResponse.Close();
            return PracticalQuestionForID;
        }

        /// <summary>
        /// Always uses the "practical/" path, whatever isQCMode is. Returns true only when the
        /// server answers OK with a body that Convert.ToBoolean accepts as true, such as "True" or
        /// "true".
        /// </summary>
        public bool savecandidateAnswer(string appURL, long candidateExamId, long candidateExamItemId, long candId, 
                long fkExamEventID, long itemID, bool isCorrect, double marksPerItem, double negativeMarksPerItem, string answerJSONText)
        {
            try
            {
                uri = new Uri(appURL + "practical/savecandidateAnswer?candidateExamId=" + candidateExamId + "&candidateExamItemId=" + candidateExamItemId + "&candId=" + candId
                    + "&fkExamEventID=" + fkExamEventID + "&itemID=" + itemID + "&isCorrect=" + isCorrect + "&marksPerItem=" + marksPerItem + "&negativeMarksPerItem=" + negativeMarksPerItem
                    + "&answerJSONText=" + Uri.EscapeDataString(answerJSONText ?? ""));
                webRequest = WebRequest.Create(uri) as HttpWebRequest;
                webRequest.Method = "POST";
                webRequest.ContentType = "text/xml";
                webRequest.ContentLength = 0;
                setRequestedSessioninCookie(webRequest, uri);
                clientResponse = (HttpWebResponse)webRequest.GetResponse();
                HttpStatusCode responseCode = clientResponse.StatusCode;
                if (responseCode == HttpStatusCode.OK)
                {
                    varStream = clientResponse.GetResponseStream();
                    if (varStream != null)
                    {
                        StreamReader reader = new StreamReader(varStream);
                        string returnMsg = reader.ReadToEnd();
                        reader.Close();
                        // A body such as "yes" makes Convert.ToBoolean throw FormatException,
                        // which the catch below turns into false.
                        return Convert.ToBoolean(returnMsg);
                    }
                    return false;
                }
                else
                {
                    return false;
                }
            }
            catch (Exception ex)
            {
                return false;
            }
        }
        
        /// <summary>
        /// Decrypts fileName into a stream with the given salt and parses it as a DataSet. The
        /// reader and stream are closed in finally whether parsing succeeds or throws.
        /// </summary>
        public DataSet loadCaseStudyXMLDataFile(string fileName,string salt)
        {
            XmlTextReader stXmlReader = null; 
            Stream stream = null;
            try
            {
                DataSet xmlDs = new DataSet();
                stream = SecurityClient.SecurityService.decryptFileRandom(fileName, salt);
                stXmlReader = new XmlTextReader(stream);
                stXmlReader.XmlResolver = null;
                // Moves the reader onto the first node before ReadXml reads from that position.
                stXmlReader.Read();
                xmlDs.ReadXml(stXmlReader);
                return xmlDs;
            }
            catch (Exception ex)
            {
                throw ex;
            }
            finally
            {
                if (stXmlReader != null)
                {
                    stXmlReader.Close();
                    stXmlReader = null;
                } 
                if (stream != null)
                {
                    stream.Close();
                    stream = null;
                } 
            }
        }

        /// <summary>
        /// Sends no cookies. erar_Prameters is appended after "&amp;" without escaping, so it must
        /// already be a valid query fragment, for example "a=1&amp;b=2".
        /// </summary>
        public bool sendEvaluationStatusBackToERA(string erarUrl, bool ansStatus, long timeTaken, string erar_Prameters)
        {
            bool isResponseOk = false;
            try
            {
                string paramaters = string.Empty;
                uri = new Uri(erarUrl + "?csstatus=" + ansStatus + "&tspent=" + timeTaken + "&" + erar_Prameters);
                webRequest = WebRequest.Create(uri) as HttpWebRequest;
                webRequest.Method = "POST";
                // HttpWebRequest raises WebException for error status codes, so the false branch
                // is reached only for other non-OK replies such as redirects that are not
                // followed.
                clientResponse = (HttpWebResponse)webRequest.GetResponse();
                if (clientResponse.StatusCode == HttpStatusCode.OK)
                {
                    isResponseOk = true;
                }
                else
                {
                    isResponseOk = false;
                }
                clientResponse.Close();
                return isResponseOk;
            }
            catch (Exception ex)
            {
                isResponseOk = false;
                // The exception is rethrown, so this method reports failure by throwing rather
                // than by returning false.
                throw ex;
            }
        }

        /// <summary>
        /// Returns false rather than throwing when encryption fails.
        /// </summary>
        public bool encryptFile(string inputFilePath, string outputFilePath, string salt)
        {
            try
            {
                SecurityClient.SecurityService.encryptFileRandom(inputFilePath, outputFilePath, salt);
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        public bool encryptFolderFiles(string inputFolderPath, string outputFolderPath, string salt)
        {
            try
            {

                // Only names ending in ".xml", matched case-sensitively, are processed; subfolders
                // are not searched.
                String[] filesToRead = Directory.GetFiles(inputFolderPath).Where(name => name.EndsWith(".xml")).ToArray();
                string fileName = string.Empty;
                foreach (string inputFilePath in filesToRead)
                {
                    // Keeps the text after the last backslash, so "C:\in\a.xml" gives "a.xml",
                    // which is written as outputFolderPath + "\a.xml".
                    fileName = inputFilePath.Substring(inputFilePath.LastIndexOf("\\") + 1);
                    // The first failing file stops the loop and returns false; files already
                    // written stay in the output folder.
                    SecurityClient.SecurityService.encryptFileRandom(inputFolderPath + "\\" + fileName, outputFolderPath + "\\" + fileName, salt);
                }
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        public bool decryptFile(string inputFilePath, string outputFilePath, string salt)
        {
            try
            {
                // Uses the file-to-file overload, unlike loadCaseStudyXMLDataFile, which decrypts
                // into a stream.
                SecurityClient.SecurityService.decryptFileRandom(inputFilePath, outputFilePath, salt);
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        public bool decryptFolderFiles(string inputFolderPath, string outputFolderPath, string salt)
        {
            try
            {

                // Same ".xml" filter and name handling as encryptFolderFiles, with the same
                // stop-on-first-failure result.
                String[] filesToRead = Directory.GetFiles(inputFolderPath).Where(name => name.EndsWith(".xml")).ToArray();
                string fileName = string.Empty;
                foreach (string inputFilePath in filesToRead)
                {
                    fileName = inputFilePath.Substring(inputFilePath.LastIndexOf("\\") + 1);
                    SecurityClient.SecurityService.decryptFileRandom(inputFolderPath + "\\" + fileName, outputFolderPath + "\\" + fileName, salt);
                }
            }
            catch (Exception ex)
            {
                return false;
            }
            return true;
        }

        /// <summary>
        /// The caller owns the returned Bitmap and must dispose it.
        /// </summary>
        public System.Drawing.Bitmap TakeScreenShot()
        {
            System.Drawing.Bitmap screenShotforWebCam = null;
            try
            {
                System.Drawing.Graphics graphic = null;
                // Sizes the bitmap to the screen that contains point (0,0), so on a multi-monitor
                // setup only that display is captured.
                screenShotforWebCam = new System.Drawing.Bitmap(Screen.GetBounds(new System.Drawing.Point(0, 0)).Width, Screen.GetBounds(new System.Drawing.Point(0, 0)).Height);
                graphic = System.Drawing.Graphics.FromImage(screenShotforWebCam);
                // Copies from the screen's top-left corner at (0,0) into the bitmap's top-left
                // corner.
                graphic.CopyFromScreen(0, 0, 0, 0, new System.Drawing.Size(screenShotforWebCam.Width, screenShotforWebCam.Height));
                graphic.Dispose();
                
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return screenShotforWebCam;
            
        }

        /// <summary>
        /// Replaces the session cookie used by every later request; nothing is sent until
        /// setCsrfCookie has also been called.
        /// </summary>
        public void setCookie(string sessionId)
        {
            authCookie = new Cookie("JSESSIONID", sessionId);

        }

        public void setCsrfCookie(string csrfToken) {
            csrfCookie = new Cookie("oescxft", csrfToken);
        }

        /// <summary>
        /// Attaches cookies only when both have been set; if either is missing the request carries
        /// no cookies at all. Each cookie's domain is reset to the target host so it matches
        /// whatever host appURL points to, and a new container is made for each request.
        /// </summary>
        public void setRequestedSessioninCookie(HttpWebRequest webRequest, Uri uri)
        {
            if (authCookie != null && csrfCookie != null) {
                authCookie.Domain = uri.Host;
                csrfCookie.Domain = uri.Host;
                webRequest.CookieContainer = new CookieContainer();
                webRequest.CookieContainer.Add(authCookie);
                webRequest.CookieContainer.Add(csrfCookie);
            }
        }

        /// <summary>
        /// Always uses the "practical/" path and ignores isQCMode. Exceptions are not caught, and
        /// an empty reply gives a DataSet with no tables.
        /// </summary>
        public DataSet getERATracPracticalAnswer(string appURL, long fkItemID, string languageID)
        {
            DataSet PracticalQuestionForID = new DataSet();
            StreamReader reader = null;
            string paramaters = string.Empty;
            uri = new Uri(appURL + "practical/getERATracPracticalAnswerJSON?fkItemID=" + fkItemID + "&fkLanguageID=" + languageID);
            webRequest = WebRequest.Create(uri) as HttpWebRequest;
            webRequest.Method = "POST";
            webRequest.ContentType = "text/xml";
            webRequest.ContentLength = 0;
            setRequestedSessioninCookie(webRequest, uri);
            clientResponse = (HttpWebResponse)webRequest.GetResponse();
            if (clientResponse.StatusCode == HttpStatusCode.OK)
            {
                varStream = clientResponse.GetResponseStream();
                reader = new StreamReader(varStream);
                xml = reader.ReadToEnd();
                if (xml != "")
                {
                    PracticalQuestionForID.ReadXml(new XmlTextReader(new StringReader(xml)) { XmlResolver = null });
                }
            }
            clientResponse.Close();
            return PracticalQuestionForID;
        }
    }
}
