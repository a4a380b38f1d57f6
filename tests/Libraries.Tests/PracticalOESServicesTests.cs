using System;
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Web.Script.Serialization;
using System.Windows.Forms;
using PracticalOESServiceLayer;
using Xunit;

namespace Libraries.Tests
{
    // The exam-server stand-in on a free port, over a copy of its data and a fresh record file.
    public class ExamServerFixture : IDisposable
    {
        /// <summary>
        /// A GUID-named temp folder holds the data copy, the record file and the files the tests
        /// write, so Dispose can remove them all at once.
        /// </summary>
        public readonly string Folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
        public readonly string Url;
        private readonly ExamServer.Server server;

        public ExamServerFixture()
        {
            string source = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data");
            foreach (string file in Directory.GetFiles(source, "*", SearchOption.AllDirectories))
            {
                // Substring drops the source path and its separator and keeps the relative part.
                // For example, source/343992/x.xml becomes Folder/data/343992/x.xml.
                string target = Path.Combine(Folder, "data", file.Substring(source.Length + 1));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                File.Copy(file, target);
            }
            server = new ExamServer.Server(Path.Combine(Folder, "data"), Path.Combine(Folder, "record.txt"));
            // Start is given 0, and its return value becomes the port in the URL. The trailing "/"
            // lets tests append paths such as "ERA/evaluationStatus".
            Url = "http://127.0.0.1:" + server.Start(0) + "/";
        }

        public Dictionary<string, string> LastRecord()
        {
            // Only the last line is read, so a test must call this straight after the request it
            // checks. Each line is one JSON object of string fields.
            return new JavaScriptSerializer().Deserialize<Dictionary<string, string>>(File.ReadAllLines(Path.Combine(Folder, "record.txt")).Last());
        }

        public void Dispose()
        {
            server.Stop();
            Directory.Delete(Folder, true);
        }
    }

    public class PracticalOESServicesTests : IClassFixture<ExamServerFixture>
    {
        /// <summary>
        /// Candidate mode is identified by LanguageId, CandidateExamId, CandidateExamItemId and
        /// CandId. QC mode is identified by ItemLanguageId.
        /// </summary>
        private const string Key = "SALT_PLACEHOLDER", LanguageId = "ec0f0fd4-dbe6-446b-be59-a6edea276479";
        private const long ItemId = 343992, ItemLanguageId = 366871, CandidateExamId = 771188738, CandidateExamItemId = 4944, CandId = 132, ExamEventId = 14;
        private readonly ExamServerFixture server;

        public PracticalOESServicesTests(ExamServerFixture server)
        {
            this.server = server;
        }

        // Each mode is given only the ids it sends, so a mode sending the other's ids finds nothing.
        [Theory, InlineData(false), InlineData(true)]
        public void QuestionByIdGivesTextFileAndCategory(bool isQCMode)
        {
            // Candidate mode sends the language GUID and 0 for the item-language id. QC mode sends
            // an empty language and the item-language id.
            DataSet question = new PracticalOESServices(isQCMode).getPracticalQuestionbyID(server.Url, ItemId, isQCMode ? "" : LanguageId, isQCMode ? ItemLanguageId : 0);
            Assert.Equal("Change the font of the first sentence to Arial.", question.Tables[0].Rows[0]["ITEMTEXT"]);
            Assert.Equal("Letter.docx", question.Tables[0].Rows[0]["ITEMFILEPATH"]);
            Assert.Equal("MS Word", question.Tables[1].Rows[0]["CATEGORYNAME"]);
        }

        [Theory, InlineData(false), InlineData(true)]
        public void PreLoadSettingsKeepTheirEmptyTables(bool isQCMode)
        {
            // Candidate mode passes candidate, exam and exam-item ids with zero item ids; QC mode
            // passes zeros for those and the item ids instead.
            DataSet settings = isQCMode
                ? new PracticalOESServices(true).getPracticalPreLoadSettings(server.Url, 0, 0, 0, ItemId, ItemLanguageId)
                : new PracticalOESServices(false).getPracticalPreLoadSettings(server.Url, CandId, CandidateExamId, CandidateExamItemId, 0, 0);
            // All four tables must come back even when empty: the first has no rows, yet the
            // fourth still carries its PARAMETER_VALUE column.
            Assert.Equal(4, settings.Tables.Count);
            Assert.Equal(0, settings.Tables[0].Rows.Count);
            Assert.True(settings.Tables[3].Columns.Contains("PARAMETER_VALUE"));
        }

        [Theory, InlineData(false), InlineData(true)]
        public void CheckPracticalAnswerGivesFunctionsAnswersAndParameters(bool isQCMode)
        {
            DataSet answer = isQCMode
                ? new PracticalOESServices(true).checkPracticalAnswer(server.Url, 0, 0, ItemId, ItemLanguageId)
                : new PracticalOESServices(false).checkPracticalAnswer(server.Url, CandidateExamId, CandidateExamItemId, 0, 0);
            // The value comes back as the string "366871", the ItemLanguageId, not as a number.
            Assert.Equal("366871", answer.Tables[0].Rows[0]["FKITEMLANGUAGEID"]);
            Assert.Equal("FontName", answer.Tables[1].Rows[0]["Function_Name"]);
            Assert.Equal("Arial", answer.Tables[3].Rows[0]["Answer_Value"]);
            // Table 4's rows are compared in order as strings: first "1", then "0".
            Assert.Equal(new[] { "1", "0" }, answer.Tables[4].Rows.Cast<DataRow>().Select(row => (string)row["PARAMETER_VALUE"]));
        }

        [Fact]
        public void SavedAnswerReachesTheServerWithItsCookies()
        {
            // The "&" and "#" check that the JSON reaches the server unchanged rather than being
            // split as form fields or cut as a URL fragment.
            string json = "[{\"Description\":\"Save & close #1\"}]";
            var service = new PracticalOESServices(false);
            service.setCookie("session-1");
            service.setCsrfCookie("token-1");
            // true is the isCorrect flag, recorded as "True".
            Assert.True(service.savecandidateAnswer(server.Url, CandidateExamId, CandidateExamItemId, CandId, ExamEventId, ItemId, true, 1, 0, json));
            Dictionary<string, string> record = server.LastRecord();
            Assert.Equal("4944", record["candidateExamItemId"]);
            Assert.Equal("True", record["isCorrect"]);
            Assert.Equal(json, record["answerJSONText"]);
            // The session cookie travels as JSESSIONID and the CSRF cookie as oescxft, both in the
            // one Cookie header.
            Assert.Contains("JSESSIONID=session-1", record["Cookie"]);
            Assert.Contains("oescxft=token-1", record["Cookie"]);
        }

        [Fact]
        public void ERATracAnswerIsInTheSecondColumn()
        {
            string steps = "{\"steps\":[{\"Description\":\"Open the template\"}]}";
            var data = new DataSet("NewDataSet");
            DataTable table = data.Tables.Add("Answer");
            table.Columns.Add("FKITEMID");
            table.Columns.Add("ANSWERJSON");
            table.Rows.Add("343992", steps);
            // The answer file is written into the served data under the item's folder before the
            // call. WriteSchema keeps the column names, so the server can return it as a DataSet.
            data.WriteXml(Path.Combine(server.Folder, "data", "343992", "getERATracPracticalAnswerJSON.xml"), XmlWriteMode.WriteSchema);
            DataSet answer = new PracticalOESServices(false).getERATracPracticalAnswer(server.Url, ItemId, LanguageId);
            // Index 1 is ANSWERJSON, the second column, since FKITEMID sits at index 0.
            Assert.Equal(steps, answer.Tables[0].Rows[0][1]);
        }

        [Fact]
        public void EvaluationStatusIsSentToERA()
        {
            // The full ERA address is passed rather than the base URL. The last argument carries
            // candidateExamItemId, which the server records next to the status (csstatus) and time
            // spent (tspent).
            Assert.True(new PracticalOESServices(false).sendEvaluationStatusBackToERA(server.Url + "ERA/evaluationStatus", true, 95, "candidateExamItemId=4944"));
            Dictionary<string, string> record = server.LastRecord();
            Assert.Equal("True", record["csstatus"]);
            Assert.Equal("95", record["tspent"]);
            Assert.Equal("4944", record["candidateExamItemId"]);
        }

        [Fact]
        public void CaseStudyFileIsReadBackAfterEncryptFile()
        {
            var caseStudy = new DataSet("NewDataSet");
            caseStudy.Tables.Add("Item").Columns.Add("ITEMTEXT");
            caseStudy.Tables[0].Rows.Add("Format the letter.");
            caseStudy.Tables.Add("Step").Columns.Add("STEPTEXT");
            // A hundred step rows mean that reading row 99 back checks the end of the file as well
            // as its start.
            for (int i = 1; i <= 100; i++)
            {
                caseStudy.Tables[1].Rows.Add("Step " + i + " of the case study");
            }
            string plain = Path.Combine(server.Folder, "case.xml"), encrypted = Path.Combine(server.Folder, "case.enc");
            caseStudy.WriteXml(plain, XmlWriteMode.WriteSchema);
            var service = new PracticalOESServices(false);
            // The same Key must be given to encryptFile and to loadCaseStudyXMLDataFile.
            Assert.True(service.encryptFile(plain, encrypted, Key));
            DataSet read = service.loadCaseStudyXMLDataFile(encrypted, Key);
            Assert.Equal("Format the letter.", read.Tables[0].Rows[0]["ITEMTEXT"]);
            Assert.Equal("Step 100 of the case study", read.Tables[1].Rows[99]["STEPTEXT"]);
        }

        // The folder methods join with "\"; under Mono (MONO_IOMAP=all) this works when each folder
        // path ends with "\", so that the file name is cut after it.
        [Fact]
        public void FolderFilesRoundTrip()
        {
            string input = Path.Combine(server.Folder, "in"), encrypted = Path.Combine(server.Folder, "enc"), output = Path.Combine(server.Folder, "out");
            Directory.CreateDirectory(input);
            Directory.CreateDirectory(encrypted);
            Directory.CreateDirectory(output);
            File.WriteAllText(Path.Combine(input, "case.xml"), "<case>Format the letter.</case>");
            // notes.txt sits beside case.xml so the test can check that only case.xml reaches the
            // encrypted folder.
            File.WriteAllText(Path.Combine(input, "notes.txt"), "not a case study");
            var service = new PracticalOESServices(false);
            Assert.True(service.encryptFolderFiles(input + "\\", encrypted + "\\", Key));
            Assert.Equal(new[] { "case.xml" }, Directory.GetFiles(encrypted).Select(Path.GetFileName));
            // Decrypting into a third folder must give back the exact original text.
            Assert.True(service.decryptFolderFiles(encrypted + "\\", output + "\\", Key));
            Assert.Equal("<case>Format the letter.</case>", File.ReadAllText(Path.Combine(output, "case.xml")));
        }

        [Fact]
        public void ScreenShotCoversTheScreen()
        {
            using (Bitmap shot = new PracticalOESServices(false).TakeScreenShot())
            {
                // Screen.GetBounds of (0, 0) is the bounds of the screen containing the origin, so
                // the shot must be that screen's size.
                Assert.Equal(Screen.GetBounds(new Point(0, 0)).Size, shot.Size);
            }
        }
    }
}
