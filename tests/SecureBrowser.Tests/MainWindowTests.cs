/*
 * Drives the browser's main window on the shared UI thread of Ui against the exam server fixture.
 * The constructor rewrites the registry settings and Global's shared state the way a first start
 * with the "url" argument leaves them. Dispose closes every form but the loading window and
 * deletes the settings again. Start opens the window and waits for its first page. After that, Js
 * calls the page's "js" methods and Part reads the window's fields. The assertions check the
 * window's controls, the scripts it ran and the requests the fixture recorded in its record file.
 */
using CefSharp;
using CefSharp.WinForms;
using Microsoft.Win32;
using Secure_Browser_CS_Version;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using TypeTutor;
using UpdaterDotNET;
using Xunit;

namespace SecureBrowser.Tests
{
    // The browser's main window and the calls its exam page makes on the "js" object, with the
    // exam-server stand-in answering.
    public class MainWindowTests : IClassFixture<ExamServerFixture>, IDisposable
    {
        /// <summary>
        /// This is the one fixture shared by every test of the class; its Url is the base of every
        /// address the tests load, and its Folder holds the data and the record of requests.
        /// </summary>
        private readonly ExamServerFixture server;
        /// <summary>
        /// Start sets this field, and Js, Part and Loaded read it, so those helpers work only after
        /// Start (or after the watermark test sets it itself).
        /// </summary>
        private SBMainForm main;

        /// <summary>
        /// xUnit runs this before each test. The settings subtree is removed first (false: no error
        /// when it is absent), so createReg writes it from nothing with the fixture's address as
        /// the "url" argument.
        /// </summary>
        public MainWindowTests(ExamServerFixture server)
        {
            this.server = server;
            // The settings a first start with the "url" argument writes, in a fresh process.
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
            Global.Instance.cmdArgs["url"] = server.Url + "OES/";
            Global.Instance.createReg();
            ApplicationConfiguration.Instance.loadDefaultConfig();
            // The chained assignment clears both flags, so no mode from an earlier test carries
            // over.
            Global.Instance.isOnlineModeSelected = Global.Instance.isERALoaded = false;
            // The ERA parameters become the same dictionary as the command-line arguments. A test
            // that wants other ERA values replaces the whole dictionary.
            Global.Instance.eraParameters = Global.Instance.cmdArgs;
            // The updater address has no trailing slash, unlike the "url" argument above.
            clsGetSettings.UpdaterUrl = server.Url + "OES";
        }

        public void Dispose()
        {
            // The windows close before the settings are deleted, so nothing they do while closing
            // recreates settings for the next test.
            Close();
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
        }

        private static void Close()
        {
            // Ui.Do needs a result, so the lambda returns the flag after clearing it. The flag is
            // raised only while the forms close.
            Ui.Do(() =>
            {
                Global.Instance.appCloseFlg = true;
                // ToList copies the list first, because each Close removes the form from
                // Application.OpenForms while it is being walked; the loading window is a
                // singleton and stays.
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(form => form != frmloading.Instance).ToList())
                    form.Close();
                return Global.Instance.appCloseFlg = false;
            });
        }

        // The main window as the program opens it, once its exam page has loaded. The update event
        // has no handlers yet, as in a fresh process.
        private SBMainForm Start()
        {
            Open();
            // Null keeps Wait polling, so this returns only once Global's main form is an
            // SBMainForm that is visible and whose browser is initialised.
            main = Ui.Wait(() => Global.Instance.mainForm is SBMainForm form && form.Visible && form.webView != null && form.webView.IsBrowserInitialized ? form : null);
            Loaded();
            return main;
        }

        private static void Open()
        {
            // Setting the static event's field to null drops every handler that the windows of
            // earlier tests subscribed, so only the new window answers the update check.
            typeof(AutoUpdater).GetField("CheckForUpdateEvent", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
            // This is posted without waiting for the window. Start polls for it instead, and the
            // update-check test uses Open alone because its window may hide again.
            Ui.Post(() => new SBMainForm().Show());
        }

        /// <summary>
        /// The page's address is returned once the browser has stopped loading; while it loads,
        /// null keeps Wait polling.
        /// </summary>
        private string Loaded() => Ui.Wait(() => main.webView.IsLoading ? null : main.webView.Address);

        // A call of the exam page's script on the bound "js" object.
        private object Js(string method, params object[] args) => ((JavascriptObjectRepository)main.webView.JavascriptObjectRepository).Call("js", method, args);

        /// <summary>
        /// Any instance field of the main window, private or public, is read by name; the cast to T
        /// fails when the field holds another type.
        /// </summary>
        private T Part<T>(string name) => Ui.Get<T>(main, name);

        // The text of the message box that a call of the page shows on the page's own thread; it is
        // then answered with OK there.
        private static string PageMessage()
        {
            // Unlike Ui.Message, this takes a message box whether or not it is visible yet.
            Form box = Ui.Wait(() => Application.OpenForms.Cast<Form>().FirstOrDefault(form => form.GetType().Name == "MessageBoxForm"));
            string text = Ui.Get<string>(box, "msgbox_text");
            box.Invoke(new Action(box.Close));
            return text;
        }

        [Fact]
        public void AddressBarShowsThePageLoadsAWellFormedAddressAndThePageKeepsItsExamServer()
        {
            Start();
            TextBox address = Part<TextBox>("addTxt");
            // The address bar must show the event-selection page that the fixture's OES/ address
            // leads to; an empty text keeps Wait polling.
            Assert.Equal(server.Url + "OES/login/eventSelection", Ui.Wait(() => address.Text != "" ? address.Text : null));

            // Return in the address bar loads the typed address. This host reaches the fixture
            // through the process's proxy.
            Ui.Type(address, "http://oes2.venue.example/OES/login/eventSelection");
            Ui.Raise(address, "KeyUp", new KeyEventArgs(Keys.Return));
            Ui.Wait(() => main.webView.Address == "http://oes2.venue.example/OES/login/eventSelection");
            Loaded();
            // setExamUrl saves the page's exam server, cut after "OES/", both as the property and
            // in the configuration.
            Js("setExamUrl");
            Assert.Equal("http://oes2.venue.example/OES/", clsProperty.getProperty("OESNavigateURL"));
            Assert.Equal("http://oes2.venue.example/OES/", ApplicationConfiguration.Instance.getConfigSetting<string>(ApplicationConfiguration.ConfigKey.OESURL));

            // Go refuses text that is not a well-formed address with a message, and the browser
            // stays on the last page.
            Ui.Type(address, "not an address");
            Ui.Click(Part<Button>("addBtnGo"));
            Assert.Equal("Please enter well formed URL.", Ui.Message());
            Assert.Equal("http://oes2.venue.example/OES/login/eventSelection", main.webView.Address);
        }

        /// <summary>
        /// One object serves as both download callbacks and records the path given to Continue;
        /// Cancel and Dispose do nothing.
        /// </summary>
        private class DownloadCallback : IBeforeDownloadCallback, IDownloadItemCallback
        {
            public string Path;
            public void Continue(string downloadPath, bool showDialog) => Path = downloadPath;
            public void Cancel() { }
            public void Dispose() { }
        }

        [Fact]
        public void EraLauncherOpensItsExamAddressAndShowsTheDownloadInProgress()
        {
            // RegUI is set before the configuration is loaded again, and the ERA parameters below
            // are in place before Start, which opens launcherExamUrl itself.
            clsProperty.setProperty("RegUI", "qc");
            ApplicationConfiguration.Instance.loadDefaultConfig();
            Global.Instance.eraParameters = new Dictionary<string, string> { { "clientname", "ERA" }, { "launcherExamUrl", server.Url + "ERA/launcher?candidate=11" } };
            Start();
            Assert.Equal(server.Url + "ERA/launcher?candidate=11", main.webView.Address);
            // The server-name label shows the host of the launcher address.
            Assert.Equal("127.0.0.1", Ui.Do(() => Part<Label>("srverNmLbl").Text));
            Assert.True(Ui.Do(() => Part<Label>("lblStatus").Visible));

            // The browser engine reports a download of the page.
            IDownloadHandler downloads = main.webView.DownloadHandler;
            var callback = new DownloadCallback();
            // A percentage of -1 stands for progress not yet known when the download begins.
            var item = new DownloadItem { SuggestedFileName = "answers.zip", PercentComplete = -1 };
            downloads.OnBeforeDownload(main.webView, null, item, callback);
            // The download is saved under its suggested name in the user's Downloads folder.
            Assert.Equal(Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile), "Downloads", "answers.zip"), callback.Path);
            Ui.Wait(() => Part<PictureBox>("picDownload").Visible);
            item.PercentComplete = 40;
            downloads.OnDownloadUpdated(main.webView, null, item, callback);
            // The hover over the download icon comes after the 40 % update; the handler's field
            // then holds "40" as text.
            Ui.Raise(Part<PictureBox>("picDownload"), "MouseHover", EventArgs.Empty);
            Assert.Equal("40", ((Secure_Browser_CS_Version.DownloadHandler)downloads).currentDownloadPercent);
            // A complete item hides the download icon again.
            item.IsComplete = true;
            downloads.OnDownloadUpdated(main.webView, null, item, callback);
            Ui.Wait(() => !Part<PictureBox>("picDownload").Visible);
        }

        [Fact]
        public void ClosingAsksForConfirmationAndTheEraLoginBrowserCloses()
        {
            Start();
            Panel confirm = Part<Panel>("pnlConfirmClose");
            // The close icon first shows the confirmation panel and disables the page panel "wb";
            // No hides the panel and enables "wb" again.
            Ui.Click(Part<PictureBox>("lblCloseBrowser"));
            Ui.Wait(() => confirm.Visible);
            Assert.False(Ui.Do(() => Part<Panel>("wb").Enabled));
            Ui.Click(Part<Button>("btnCloseNo"));
            Ui.Wait(() => !confirm.Visible && Part<Panel>("wb").Enabled);

            Ui.Click(Part<PictureBox>("lblCloseBrowser"));
            Ui.Wait(() => confirm.Visible);
            Ui.Click(Part<Button>("btnCloseYes"));
            // The close mutes the sound through user32 first, which Mono lacks, so it stops there.
            Assert.Equal(clsLocalization.getResource("ResErrorInClosingApp"), Ui.Message());
            Assert.False(Ui.Do(() => main.Visible));

            // Admin settings: the registration answers at once for the embedded exam server.
            Ui.Click(Part<Label>("llblAdminSettings"));
            Assert.Equal("To apply the new settings, please restart the ERA browser.", Ui.Message());
            Assert.Equal(clsLocalization.getResource("ResErrorInClosingApp"), Ui.Message());

            // The page's close call disposes the window and leaves appCloseFlg set; Dispose clears
            // it again.
            Js("callForCloseERALoginBrowser");
            Assert.True(Ui.Do(() => main.IsDisposed));
            Assert.True(Global.Instance.appCloseFlg);
        }

        [Fact]
        public void EventSettingsAskForTheSupervisorPasswordOnCloseUntilTheDefaultsReturn()
        {
            Start();
            // Event 7 of the fixture's data asks for the supervisor password on close.
            Js("getEventId", "7");
            Panel password = Part<Panel>("passPnl"), confirm = Part<Panel>("settingPnlConfirm");
            TextBox text = Part<TextBox>("txtPassForClose");
            Label error = Part<Label>("lblerror");
            Ui.Click(Part<PictureBox>("lblCloseBrowser"));
            Ui.Wait(() => password.Visible);
            Assert.Equal("Supervisor Password", Ui.Do(() => Part<Label>("label1").Text));

            // A wrong password clears the box, shows the error and leaves the confirmation hidden.
            Ui.Type(text, "supervisor02");
            Ui.Raise(text, "KeyDown", new KeyEventArgs(Keys.Return));
            Assert.Equal(clsLocalization.getResource("ResIncorrectPwd"), Ui.Wait(() => error.Text != "" ? error.Text : null));
            Assert.Equal("", Ui.Do(() => text.Text));
            Assert.False(Ui.Do(() => confirm.Visible));

            // A password that differs only in letter case is also refused: the box is cleared and
            // no confirmation shows.
            Ui.Type(text, "Supervisor01");
            Ui.Raise(text, "KeyDown", new KeyEventArgs(Keys.Return));
            Ui.Wait(() => text.Text == "");
            Assert.False(Ui.Do(() => confirm.Visible));

            // The Proceed button accepts the password just as Return does.
            Ui.Type(text, "supervisor01");
            Ui.Click(Part<Button>("btnProceed"));
            Ui.Wait(() => confirm.Visible);
            Assert.Equal(clsLocalization.getResource("ResAttemptingToCloseApp"), Ui.Do(() => Part<Label>("lblConfirmMsg").Text));
            // Cancel returns from the confirmation straight to the page, enabled and visible.
            Ui.Click(Part<Button>("btnCancle1"));
            Ui.Wait(() => !password.Visible && Part<Panel>("wb").Visible && Part<Panel>("wb").Enabled);

            // Once the page restores the defaults, the close icon leads straight to the plain
            // confirmation with no password panel.
            Js("loadDefaultConfig");
            Ui.Click(Part<PictureBox>("lblCloseBrowser"));
            Ui.Wait(() => Part<Panel>("pnlConfirmClose").Visible);
            Assert.False(Ui.Do(() => password.Visible));
        }

        [Fact]
        public void EventThatNeedsANewerVersionDisablesThePageAndCloses()
        {
            Start();
            // Called on the window's thread: under Mono a window that another thread shows, hides or
            // disables stops answering.
            Ui.Post(() => Js("getEventId", "8"));
            // Event 8 needs version 9.0.0; the message names that version, and the program then
            // closes.
            Assert.Equal("This application is not updated. Version 9.0.0 is required to conduct this exam event. Kindly contact support executive to get download URL.", Ui.Message());
            // The close mutes the sound through user32 first, which Mono lacks, so it stops there.
            Assert.Equal(clsLocalization.getResource("ResErrorInClosingApp"), Ui.Message());
            // The page stays disabled and the window hidden after the failed close.
            Assert.False(Ui.Do(() => main.webView.Enabled));
            Assert.False(Ui.Do(() => main.Visible));
        }

        [Fact]
        public void StartUpUpdateCheckKeepsTheCurrentVersionAndDownloadsANewerOne()
        {
            string installer = Path.Combine(Path.GetTempPath(), "SecureBrowserSetup.msi");
            // A leftover installer from an earlier run would make the checks below meaningless.
            File.Delete(installer);
            Start();
            // The loading window shows the update message while the check at start-up runs.
            Assert.Equal("Checking for application update.", Ui.Do(() => frmloading.Instance.lblMsg.Text));
            Ui.Wait(() => !frmloading.Instance.Visible);
            // The fixture's update information names 1.0.0, so the page's check answers true.
            Assert.True((bool)Js("checkApplicationUpdates"));
            // After a second the window is still shown and no installer has been downloaded.
            Thread.Sleep(1000);
            Assert.True(Ui.Do(() => main.Visible));
            Assert.False(File.Exists(installer));
            Close();

            string update = Path.Combine(server.Folder, "data", "update.xml");
            string current = File.ReadAllText(update);
            // Only the fixture's copy of the data is changed, and the finally block writes the old
            // text back.
            File.WriteAllText(update, current.Replace("<version>1.0.0</version>", "<version>1.1.0</version>"));
            try
            {
                // Open alone: with a newer version the window does not stay shown, so Start would
                // time out.
                Open();
                string download = Path.Combine(server.Folder, "data", "download", "SecureBrowserSetup.msi");
                // The download runs beside the window's hiding: its file is read once it is whole.
                Ui.Wait(() => File.Exists(installer) && new FileInfo(installer).Length == new FileInfo(download).Length && Global.Instance.appCloseFlg);
                Assert.Equal(File.ReadAllText(download), File.ReadAllText(installer));
                // Neither the main window nor the loading window may remain shown after the
                // download.
                Assert.False(Ui.Do(() => Global.Instance.mainForm.Visible || frmloading.Instance.Visible));
            }
            finally
            {
                File.WriteAllText(update, current);
                File.Delete(installer);
            }
        }

        [Fact]
        public void TypingTestOpensInPlaceOfTheBrowserAndGivesItsMarksToThePage()
        {
            Start();
            // Ui.Do needs a result, so the load returns true; Loaded then waits for the gateway
            // page.
            Ui.Do(() => { main.webView.Load(server.Url + "gateway/GatewayTypingAuth?partner=7"); return true; });
            Loaded();
            // The typing test replaces the browser: the main window and "wb" hide, the third-party
            // flag is set and the page is told to refresh.
            Js("startTypeingTest", server.Url + "typingTest?candidateId=11&eventId=7");
            CandExamDetails typing = Ui.Open<CandExamDetails>();
            Assert.False(Ui.Do(() => main.Visible || Part<Panel>("wb").Visible));
            Assert.True(ThirdPartyAppHandler.isThirdPartyAppOpen);
            Assert.Contains("refreshPage()", main.webView.ExecutedScripts);

            // Finish closes the typing form, shows the browser again, clears the flag and hands
            // the page the marks for this text as the last script.
            Ui.Type(typing.txtTyped, "The quick brown fox jumps over the lazy cat");
            Ui.Click(typing.btnFinish);
            Ui.Wait(() => main.Visible && Part<Panel>("wb").Visible && Part<Panel>("wb").Enabled);
            Assert.True(Ui.Do(() => typing.IsDisposed));
            Assert.False(ThirdPartyAppHandler.isThirdPartyAppOpen);
            Assert.Equal("sendTypingMarkstoPartner(8)", main.webView.ExecutedScripts.Last());
        }

        // The practical's bar, once it shows the question of the item.
        private static Form PracticalBar() => Ui.Wait(() => Application.OpenForms.Cast<Form>().FirstOrDefault(form => form.Name == "frmPerformPractical" && form.Visible));

        [Fact]
        public void PracticalOpensInPlaceOfTheBrowserAndHandsItsAnswerAndEvidenceToThePage()
        {
            Start();
            // The page opens item 343992 of the exam-server stand-in with its values in the address.
            string item = server.Url + "OES/practicalTest?ceid=771188738&iid=343992&ciaid=4944&eid=14&cid=132&uid=candidate.b76__1"
                + "&marksPerItem=1&negMarksPerItem=0&lname=English&lid=ec0f0fd4-dbe6-446b-be59-a6edea276479&sessionId=session-1&csrfToken=token-1&ilid=366871";
            // The item number 343992 from the query comes back in each script the page is given.
            Js("startPracticalTest", item);
            Form bar = PracticalBar();
            Assert.False(Ui.Do(() => main.Visible || Part<Panel>("wb").Visible));
            Assert.True(ThirdPartyAppHandler.isThirdPartyAppOpen);

            // Find searches all child controls of the bar, and the first label named lblSubmit is
            // clicked.
            Ui.Click(Ui.Do(() => bar.Controls.Find("lblSubmit", true)[0]));
            Ui.Wait(() => main.Visible && Part<Panel>("wb").Visible && Part<Panel>("wb").Enabled);
            // Evidence is captured for the item before the answer is saved. The save script,
            // ending with the item and 'True', is the last one run.
            Assert.Contains("captureEvidenceOfPractical('Save','343992')", main.webView.ExecutedScripts);
            Assert.StartsWith("savePRTQuestionAnswerandNext('", main.webView.ExecutedScripts.Last());
            Assert.EndsWith("', 343992,'True')", main.webView.ExecutedScripts.Last());
            // The fixture's record shows that the answer was sent to the exam server.
            Assert.Contains("\"path\":\"OES/practical/savecandidateAnswer\"", File.ReadAllText(Path.Combine(server.Folder, "record.txt")));
            Assert.False(ThirdPartyAppHandler.isThirdPartyAppOpen);

            // The page closes a practical that is still open: the item is loaded again.
            Js("startPracticalTest", item);
            bar = PracticalBar();
            // forceCloseApp disposes the open bar, shows the browser and reloads the item as the
            // last script.
            Js("forceCloseApp");
            Ui.Wait(() => main.Visible && bar.IsDisposed);
            Assert.Equal("cancelAndLoadItem('343992')", main.webView.ExecutedScripts.Last());
            Assert.False(ThirdPartyAppHandler.isThirdPartyAppOpen);
        }

        [Fact]
        public void EvidenceIsCapturedWhileTheExamRunsAndSentToTheExamServer()
        {
            // The folder is emptied so that the first file found below comes from this run.
            if (Directory.Exists(EvidenceHandler.EvidenceFolder))
                Directory.Delete(EvidenceHandler.EvidenceFolder, true);
            Start();
            // The file name is built from these values as venue, 7, 3, candidate, 11, 2, type:
            // "VENUE01_7_3_CAND01_11_2_exam_"; the 1 and "true" do not appear in it.
            Js("initEvidence", "CAND01", 7, 3, "exam", 1, "VENUE01", "true", 11, 2);
            Js("startEvidenceCapture");
            // The first capture is taken as soon as any file exists in the evidence folder.
            string file = Ui.Wait(() => Directory.Exists(EvidenceHandler.EvidenceFolder) ? Directory.GetFiles(EvidenceHandler.EvidenceFolder).FirstOrDefault() : null);
            Js("stopEvidenceCapture");
            string name = Path.GetFileName(file);
            Assert.StartsWith("VENUE01_7_3_CAND01_11_2_exam_", name);
            Assert.EndsWith(".jpg", name);

            // Sent in the upload round, every 30 s, and then removed.
            string record = Path.Combine(server.Folder, "record.txt");
            // The loop polls every half second for up to 45 s, which covers one 30 s upload round;
            // it ends early once the file is gone.
            for (DateTime until = DateTime.UtcNow.AddSeconds(45); DateTime.UtcNow < until && File.Exists(file); Thread.Sleep(500)) { }
            Assert.False(File.Exists(file));
            // The recorded upload names this file and carries no cookie.
            Assert.Contains("\"path\":\"OES/examClient/uploadEvidence\",\"Cookie\":null,\"file\":\"" + name + "\"", File.ReadAllText(record));
        }

        [Fact]
        public void PageChecksAnswerFromThisMachineAndTheExamServer()
        {
            Start();
            // Both checks go to the fixture: the address check answers true, and the connection
            // check gives a speed above zero.
            Assert.True((bool)Js("checkOESServerAddress", server.Url + "OES/updater"));
            Assert.True((double)Js("checkOESServerConnection", server.Url + "OES/examClient/speedTest") > 0);
            // The checks give their connections back: the server still answers the program.
            Ui.Do(() => { main.webView.Load(server.Url + "OES/login/eventSelection"); return true; });
            Loaded();
            Assert.True((bool)Js("checkEvidenceStorage"));
            // The page's checks must give the same values the test reads on this machine.
            Assert.Equal(Environment.OSVersion.VersionString, Js("checkOS"));
            Assert.Equal(clsSystemCheck.checkDOTNetAvailability(), Js("checkDOTNetAvailability"));
            Assert.Equal(Screen.AllScreens.Length, Js("getCountofPhysicalMonitors"));
            // This runs on a pool thread because the message box appears on the calling thread,
            // where PageMessage answers it.
            Task.Run(() => Js("countofMonitors"));
            Assert.Equal("OK. Version .", PageMessage());
            // The recording window is refused with a message on the UI thread, which Ui.Message
            // answers.
            Task.Run(() => Js("showRIFORMRecordingWindow", true, "answer.wav", 60, "audio", "Describe the chart."));
            Assert.Equal("This is not supported!", Ui.Message());
        }

        [Fact]
        public void PagesFromTheProgramFolderAreServedAndPopupsOpenInPlace()
        {
            // The folder is made beside the program, and the finally block removes it with its
            // file.
            string folder = Path.Combine(clsApplicationSettings.GetApplicationPath(), "mosbFolder");
            Directory.CreateDirectory(folder);
            File.WriteAllText(Path.Combine(folder, "instructions.html"), "<input id=\"hdnPage\" value=\"instructions\">");
            try
            {
                Start();
                Ui.Do(() => { main.webView.Load(server.Url + "OES/mosbFolder/instructions.html"); return true; });
                Loaded();
                // The first Result waits for the script task, and the second is the value the
                // script returned.
                Assert.Equal("instructions", main.webView.EvaluateScriptAsync("document.getElementById('hdnPage').value").Result.Result);
                // A file beside the folder is not served from disk.
                File.WriteAllText(Path.Combine(folder, "..", "outside.html"), "<input id=\"hdnPage\" value=\"outside\">");
                // The encoded slash must not reach the file one level above the folder.
                Ui.Do(() => { main.webView.Load(server.Url + "OES/mosbFolder/..%2Foutside.html"); return true; });
                Loaded();
                Assert.NotEqual("outside", main.webView.EvaluateScriptAsync("document.getElementById('hdnPage').value").Result.Result);

                bool noJavascriptAccess = false;
                // True means the handler takes the popup itself: no popup browser is made, and the
                // main browser loads the popup's address instead.
                Assert.True(main.webView.LifeSpanHandler.OnBeforePopup(main.webView, main.webView.GetBrowser(), main.webView.GetMainFrame(), server.Url + "OES/help", "_blank", WindowOpenDisposition.NewPopup, true, null, null, null, ref noJavascriptAccess, out IWebBrowser popup));
                Assert.Null(popup);
                Assert.Equal(server.Url + "OES/help", Loaded());
            }
            finally
            {
                File.Delete(Path.Combine(folder, "..", "outside.html"));
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void NetworkFailureOfAQuestionPageAlertsOnceUntilOneLoads()
        {
            Start();
            // The request handler is set on the UI thread before any failing page loads.
            Ui.Do(() => main.webView.RequestHandler = new CustomRequestHandler(main));
            // Nothing listens on this port, so the load fails at the network.
            string closed = "http://127.0.0.1:" + ExamServerFixture.FreePort() + "/OES/QuestionContainer";
            IWebProxy proxy = WebRequest.DefaultWebProxy;
            // Without the process proxy, the request goes straight to the closed port instead of
            // to the fixture; the finally block restores the proxy.
            WebRequest.DefaultWebProxy = null;
            try
            {
                Ui.Do(() => { main.webView.Load(closed); return true; });
                // The first failed question page shows the alert.
                Assert.StartsWith("⚠️ Internet/network issue detected!", Ui.Message());
                // A second failure in a row shows no alert.
                Ui.Do(() => { main.webView.Load(closed); return true; });
                Loaded();
                Assert.True(Ui.NoMessage());

                // A question page that loads re-arms the alert, so the next failure shows it
                // again.
                Ui.Do(() => { main.webView.Load(server.Url + "OES/TakeTest"); return true; });
                Loaded();
                Ui.Do(() => { main.webView.Load(closed); return true; });
                Assert.StartsWith("⚠️ Internet/network issue detected!", Ui.Message());
            }
            finally
            {
                WebRequest.DefaultWebProxy = proxy;
            }
        }

        [Fact]
        public void WatermarkCoversTheScreensWithTheCandidateName()
        {
            // These settings are static strings, and the finally block sets them back.
            clsGetSettings.isWaterMarkRequired = "true";
            // The loading window of the update check belongs to the tests' UI thread, not to this one.
            clsGetSettings.isUpdaterRequired = "false";
            // The program's own entry point runs here, so its forms live on that thread and not on
            // Ui's thread.
            Thread program = Ui.Run(server.Url + "OES/");
            try
            {
                main = Ui.Wait(() => Global.Instance.mainForm is SBMainForm form && form.Visible && form.webView?.IsBrowserInitialized == true ? form : null);
                // There is one watermark form per screen, each shown.
                List<WatermarkForFullExamSystem> marks = Application.OpenForms.OfType<WatermarkForFullExamSystem>().ToList();
                Assert.Equal(Screen.AllScreens.Length, marks.Count);
                Assert.All(marks, mark => Assert.True(mark.Visible));

                // The page's name replaces the text of each watermark, and the reset gives
                // "ExamLive" back.
                Js("setWaterMarkUserName", "CAND01 Asha Rao");
                Assert.All(marks, mark => Assert.Equal("CAND01 Asha Rao", Ui.Get<string>(mark, "watermarkText")));
                Js("resetWaterMark");
                Assert.All(marks, mark => Assert.Equal("ExamLive", Ui.Get<string>(mark, "watermarkText")));
            }
            finally
            {
                clsGetSettings.isWaterMarkRequired = "false";
                clsGetSettings.isUpdaterRequired = "true";
                // The forms are closed on the program's thread. Closing the main window should end
                // that thread within 30 s.
                if (main != null)
                    main.Invoke(new Action(() =>
                    {
                        Global.Instance.appCloseFlg = true;
                        foreach (Form form in Application.OpenForms.OfType<WatermarkForFullExamSystem>().ToList())
                            form.Close();
                        main.Close();
                    }));
                Assert.True(program.Join(TimeSpan.FromSeconds(30)));
            }
        }
    }
}
