/*
 * Hosts the exam server on a copy of its data and routes the process's web requests to it through
 * a proxy. Runs every program window on one shared UI thread that the tests drive through Ui.
 * StartChainTests then follows the start chain window by window: the system check, the device
 * wizard driven by real pointer and key events through xdotool, and the registration forms. Each
 * of those tests starts from settings written by Settings, and Dispose closes all forms, renews
 * the loading window and deletes the registry settings.
 */
using CefSharp.WinForms;
using Microsoft.Win32;
using Secure_Browser_CS_Version;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace SecureBrowser.Tests
{
    // The exam-server stand-in on a free port over a copy of its data. Every host but this machine
    // reaches it through the process's proxy, as the venue's network would route them.
    public class ExamServerFixture : IDisposable
    {
        /// <summary>
        /// Each fixture gets a fresh folder under the temp path; Dispose deletes it.
        /// </summary>
        public readonly string Folder = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), Guid.NewGuid().ToString("N"))).FullName;
        public readonly string Url;
        private readonly ExamServer.Server server;
        /// <summary>
        /// The proxy in force before the fixture is kept so that Dispose can restore it.
        /// </summary>
        private readonly IWebProxy proxy = WebRequest.DefaultWebProxy;

        [DllImport("libc")]
        private static extern int symlink(string target, string link);

        public ExamServerFixture()
        {
            // The data shipped next to the test assembly is copied so tests may edit it. For
            // example, source/download/x.msi becomes Folder/data/download/x.msi, with the leading
            // separator cut by the +1.
            string source = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "data");
            foreach (string file in Directory.GetFiles(source, "*", SearchOption.AllDirectories))
            {
                string target = Path.Combine(Folder, "data", file.Substring(source.Length + 1));
                Directory.CreateDirectory(Path.GetDirectoryName(target));
                File.Copy(file, target);
            }
            // The server serves the copied data and appends each request it receives to
            // record.txt.
            server = new ExamServer.Server(Path.Combine(Folder, "data"), Path.Combine(Folder, "record.txt"));
            // Start is given 0 and returns the port it listens on, which forms the base address.
            Url = "http://127.0.0.1:" + server.Start(0) + "/";
            WebRequest.DefaultWebProxy = new WebProxy(Url);
            // Mono's Image.FromFile does not read the "\" in the program's image paths as a folder
            // separator, so each image is also reachable under that literal name.
            string application = clsApplicationSettings.GetApplicationPath();
            foreach (string image in Directory.GetFiles(Path.Combine(application, "Resources")))
            {
                // The link's name is the whole backslash path as one file name in the program
                // folder. symlink's result is not checked, so a link that already exists is left
                // as it is.
                symlink(image, application + "\\Resources\\" + Path.GetFileName(image));
            }
        }

        public static int FreePort()
        {
            // Port 0 makes the system choose a free port; the listener is stopped at once, and
            // tests use the port as an address where nothing answers.
            var listener = new TcpListener(IPAddress.Loopback, 0);
            listener.Start();
            int port = ((IPEndPoint)listener.LocalEndpoint).Port;
            listener.Stop();
            return port;
        }

        public void Dispose()
        {
            // The proxy is restored before the server stops, so later requests no longer go to a
            // closed port.
            WebRequest.DefaultWebProxy = proxy;
            server.Stop();
            Directory.Delete(Folder, true);
        }
    }

    // The program's UI thread. The tests act on its forms through it, as the user would.
    internal static class Ui
    {
        /// <summary>
        /// The static initialiser runs once, so every test in the process shares one UI thread;
        /// calls on this control run there.
        /// </summary>
        private static readonly Control thread = Start();

        private static Control Start()
        {
            Control control = null;
            var ready = new ManualResetEvent(false);
            // The control's window is created before ready is set, because BeginInvoke needs it.
            // The thread is a background STA thread running a message loop with no main form.
            var ui = new Thread(() => { control = new Control(); control.CreateControl(); ready.Set(); Application.Run(); }) { IsBackground = true };
            ui.SetApartmentState(ApartmentState.STA);
            ui.Start();
            ready.WaitOne();
            // Mono does not end a thread that runs a message loop: the loop is ended with the tests.
            AppDomain.CurrentDomain.DomainUnload += (sender, e) =>
            {
                // Every open form is disposed, and the loop ends on its own thread. The join waits
                // at most 10 s.
                Post(() => { foreach (Form form in Application.OpenForms.Cast<Form>().ToList()) form.Dispose(); Application.ExitThread(); });
                ui.Join(TimeSpan.FromSeconds(10));
            };
            return control;
        }

        public static T Do<T>(Func<T> action)
        {
            // The action is queued to the UI thread and the caller waits up to 30 s; EndInvoke
            // then gives the action's result, cast to T.
            IAsyncResult call = thread.BeginInvoke(action);
            if (!call.AsyncWaitHandle.WaitOne(TimeSpan.FromSeconds(30)))
                throw new TimeoutException("The UI thread does not answer.");
            return (T)thread.EndInvoke(call);
        }

        /// <summary>
        /// Post does not wait, and its result is never collected.
        /// </summary>
        public static void Post(Action action) => thread.BeginInvoke(action);

        // The program, started with the "url" argument on a thread of its own.
        public static Thread Run(string url)
        {
            // The entry point gets one argument, "url=" followed by the address, as if given on
            // the command line.
            Thread program = new Thread(() => typeof(SBMainForm).Assembly.EntryPoint.Invoke(null, new object[] { new[] { "url=" + url } }));
            program.SetApartmentState(ApartmentState.STA);
            program.IsBackground = true;
            program.Start();
            return program;
        }

        // Mono tells the UI thread from other threads only after a form's Load, Windows from the
        // making of its window on; forms whose Load hands work to other threads (the update checks)
        // get their window first, as on Windows.
        public static void Show(Func<Form> create) => Post(() => { Form form = create(); IntPtr window = form.Handle; form.Show(); });

        // The value, read on the UI thread, once it is set (true, not null).
        public static T Wait<T>(Func<T> value)
        {
            for (DateTime until = DateTime.UtcNow.AddSeconds(30); DateTime.UtcNow < until; Thread.Sleep(100))
            {
                // Each read runs on the UI thread. Null, false and 0 mean not yet, so a value of 0
                // or false can never end the wait.
                T result = Do(value);
                if (!Equals(result, default(T)))
                    return result;
            }
            // On timeout, the exception lists the open forms, with message boxes shown by their
            // text and other forms by name.
            throw new TimeoutException(Do(() => string.Join(" ", Application.OpenForms.Cast<Form>().Select(form => form.GetType().Name == "MessageBoxForm" ? Get<string>(form, "msgbox_text") : form.Name))));
        }

        /// <summary>
        /// When several visible forms of the type are open, the last one opened is returned.
        /// </summary>
        public static T Open<T>() where T : Form => Wait(() => Application.OpenForms.OfType<T>().LastOrDefault(form => form.Visible));

        /// <summary>
        /// The field is looked up on the object's runtime type, so a private field declared in a
        /// base class is not found and this throws.
        /// </summary>
        public static T Get<T>(object owner, string field) => (T)owner.GetType().GetField(field, BindingFlags.Public | BindingFlags.NonPublic | BindingFlags.Instance).GetValue(owner);

        // The text of the message box shown next; it is then answered with OK.
        public static string Message()
        {
            // The text is read before the box is closed on the UI thread, and the wait for it to
            // hide keeps the next call from taking the same box.
            Form box = Wait(() => Application.OpenForms.Cast<Form>().FirstOrDefault(form => form.GetType().Name == "MessageBoxForm" && form.Visible));
            string text = Get<string>(box, "msgbox_text");
            Do(() => { box.Close(); return true; });
            Wait(() => !box.Visible);
            return text;
        }

        /// <summary>
        /// This checks only the current moment; nothing waits for a box to appear.
        /// </summary>
        public static bool NoMessage() => Do(() => !Application.OpenForms.Cast<Form>().Any(form => form.GetType().Name == "MessageBoxForm"));

        // A click, key or mouse event given to the control as the user gives it.
        public static void Raise(Control control, string name, EventArgs args) =>
            Post(() => control.GetType().GetMethod("On" + name, BindingFlags.NonPublic | BindingFlags.Instance, null, new[] { args.GetType() }, null).Invoke(control, new object[] { args }));

        public static void Click(Control control) => Raise(control, "Click", EventArgs.Empty);

        /// <summary>
        /// Setting Text raises TextChanged but no key events.
        /// </summary>
        public static void Type(Control control, string text) => Do(() => control.Text = text);

        // Pointer and keys given through the X server, which hands them to the window shown at
        // that place, as the user's mouse and keyboard do.
        public static void X(params object[] actions)
        {
            // The actions are joined with spaces: ("mousemove", 10, 20, "click", 1) runs "xdotool
            // mousemove 10 20 click 1", and the call waits for it to finish.
            using (Process xdotool = Process.Start(new ProcessStartInfo("xdotool", string.Join(" ", actions)) { UseShellExecute = false }))
                xdotool.WaitForExit();
        }

        /// <summary>
        /// The control's middle is turned into screen coordinates, using integer halves of its
        /// size.
        /// </summary>
        public static Point Centre(Control control) => Do(() => control.PointToScreen(new Point(control.Width / 2, control.Height / 2)));

        public static void Press(Control control)
        {
            Point centre = Centre(control);
            // The pointer moves to the control's centre and clicks button 1 there.
            X("mousemove", centre.X, centre.Y, "click", 1);
        }

        // The browser inside the panel once it has read its page.
        public static ChromiumWebBrowser Page(Control panel) => Wait(() => panel.Controls.OfType<ChromiumWebBrowser>().FirstOrDefault(page => page.CanExecuteJavascriptInMainFrame));
    }

    public class StartChainTests : IClassFixture<ExamServerFixture>, IDisposable
    {
        /// <summary>
        /// This is the registry key where the system check looks for the .NET release.
        /// </summary>
        private const string NetFrameworkKey = @"SOFTWARE\Microsoft\NET Framework Setup\NDP\v4\Full";
        /// <summary>
        /// This is the program's general error message, expected wherever a step fails inside the
        /// program.
        /// </summary>
        private const string Error = "An error is occured.We have logged the error.Please contact support center.";
        private readonly ExamServerFixture server;
        /// <summary>
        /// The setting is read when xUnit makes the instance for each test, and Dispose writes it
        /// back.
        /// </summary>
        private readonly string systemCheckRequired = clsGetSettings.isSystemCheckRequired;

        public StartChainTests(ExamServerFixture server)
        {
            this.server = server;
        }

        public void Dispose()
        {
            // Each form except the loading window is closed and also disposed, so nothing remains
            // in OpenForms for the next test.
            Ui.Do(() =>
            {
                Global.Instance.appCloseFlg = true;
                foreach (Form form in Application.OpenForms.Cast<Form>().Where(form => form != frmloading.Instance).ToList())
                {
                    form.Close();
                    form.Dispose();
                }
                // A run of the program makes its loading window on its one UI thread; the next test's
                // program may run on another.
                frmloading.Instance.Dispose();
                // The static Instance property's backing field gets a new loading window, made
                // here through its non-public constructor, on this UI thread.
                typeof(frmloading).GetField("<Instance>k__BackingField", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, Activator.CreateInstance(typeof(frmloading), true));
                return Global.Instance.appCloseFlg = false;
            });
            clsGetSettings.isSystemCheckRequired = systemCheckRequired;
            // The mode and loaded flags are cleared in one chained assignment.
            Global.Instance.isOnlineModeSelected = Global.Instance.isOfflineModeSelected = Global.Instance.isOESLoaded = Global.Instance.isERALoaded = false;
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
        }

        // The settings as a first start with the "url" argument leaves them, with the registration
        // screen and the saved exam server given.
        private void Settings(string regUI, string savedOesUrl, string systemCheck = "0")
        {
            // The order matters: the registry is cleared and rebuilt from the "url" argument
            // first, then RegUI and the saved exam server overwrite it, and only then is the
            // configuration loaded.
            clsGetSettings.isSystemCheckRequired = systemCheck;
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
            Global.Instance.cmdArgs["url"] = server.Url + "OES/";
            Global.Instance.createReg();
            clsProperty.setProperty("RegUI", regUI);
            clsProperty.setProperty("OESNavigateURL", savedOesUrl);
            ApplicationConfiguration.Instance.loadDefaultConfig();
            // Clearing the main form lets the waits for a new browser window ignore windows of
            // earlier tests.
            Global.Instance.mainForm = null;
            // A run of the program has one browser window: the update handlers left by the windows
            // of earlier tests go.
            typeof(UpdaterDotNET.AutoUpdater).GetField("CheckForUpdateEvent", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, null);
        }

        // System check

        private static Dictionary<string, bool> Rows(SystemCheck check)
        {
            // isProceed turning true tells the checks are done; column 1 holds a row's name and
            // column 3 its result. Duplicate names would make ToDictionary throw.
            Ui.Wait(() => Ui.Get<bool>(check, "isProceed"));
            return Ui.Do(() => Ui.Get<DataGridView>(check, "gvListSysCheckAttributes").Rows.Cast<DataGridViewRow>()
                .ToDictionary(row => (string)row.Cells[1].Value, row => Convert.ToBoolean(row.Cells[3].Value)));
        }

        [Fact]
        public void SystemCheckPassesItsRowsWithTheServerAndProceedNamesTheFailedOne()
        {
            Settings("embedOES", server.Url + "OES/", "1");
            // The speed and time checks ask the fixture.
            clsGetSettings.internetspeedTestFile = server.Url + "OES/examClient/speedTest";
            clsGetSettings.utcDateTimeAPIUrl = server.Url + "OES/examClient/utcDateTime";
            // The .NET release this machine would have under Windows.
            bool seeded = Registry.LocalMachine.OpenSubKey(NetFrameworkKey) == null;
            if (seeded)
                using (RegistryKey key = Registry.LocalMachine.CreateSubKey(NetFrameworkKey)) key.SetValue("Release", 528040, RegistryValueKind.DWord);
            try
            {
                Ui.Show(() => new SystemCheck());
                // Mono refuses the 1 px width of the hidden status column (below its minimum width).
                Assert.Equal(Error, Ui.Message());
                SystemCheck check = Ui.Open<SystemCheck>();
                Dictionary<string, bool> rows = Rows(check);
                Assert.True(rows["Internet Availability"]);
                Assert.True(rows["Date and Time"]);
                Assert.True(rows[".NET Framework Version 4.5 or higher"]);
                // Under Mono the operating-system row fails, while the rows that depend on the
                // server pass.
                Assert.False(rows["Operating System"]);

                // The update information says this version is current: no message.
                Assert.True(Ui.NoMessage());
                // With a failed row, Proceed names only the failed requirements and opens no
                // wizard.
                Ui.Click(Ui.Get<Button>(check, "btnProceed"));
                string requirements = Ui.Message();
                Assert.Contains("Operating System must be Windows 10", requirements);
                Assert.DoesNotContain("Internet", requirements);
                Assert.DoesNotContain("Date and time", requirements);
                Assert.Empty(Ui.Do(() => Application.OpenForms.OfType<WizardMainForm>().ToList()));

                // The close icon opens the exit form and disables the check; No enables it again.
                Ui.Click(Ui.Get<PictureBox>(check, "picCloseBrowser"));
                ExitForm exit = Ui.Open<ExitForm>();
                Assert.False(Ui.Do(() => check.Enabled));
                Ui.Click(Ui.Get<Button>(exit, "btnCloseNo"));
                Assert.True(Ui.Wait(() => check.Enabled));
            }
            finally
            {
                if (seeded)
                    Registry.LocalMachine.DeleteSubKeyTree(@"SOFTWARE\Microsoft\NET Framework Setup", false);
            }
        }

        [Fact]
        public void SystemCheckFailsItsRowsAndTheUpdateCheckWithoutTheServer()
        {
            // The saved exam server, the speed check and the time check all point at a port where
            // nothing listens.
            string closed = "http://127.0.0.1:" + ExamServerFixture.FreePort() + "/OES/";
            Settings("embedOES", closed, "1");
            clsGetSettings.internetspeedTestFile = closed + "examClient/speedTest";
            clsGetSettings.utcDateTimeAPIUrl = closed + "examClient/utcDateTime";

            Ui.Show(() => new SystemCheck());
            // The time cannot be read; Mono refuses the status column's width; the update information
            // cannot be read.
            Assert.Equal(Error, Ui.Message());
            Assert.Equal(Error, Ui.Message());
            Assert.StartsWith("Error Code: 404", Ui.Message());
            Ui.Wait(() => Global.Instance.appCloseFlg);
            Dictionary<string, bool> rows = Rows(Ui.Open<SystemCheck>());
            // Neither server check passes without an answering server.
            Assert.False(rows["Internet Availability"]);
            Assert.False(rows["Date and Time"]);
        }

        // Wizard: Mono fails the OS row, so the wizard is started here from its own window. Each
        // step is clicked, typed and dragged on the screen.

        [Fact]
        public void WizardStepsFailUntilDoneAndFinishOpensTheBrowser()
        {
            Settings("embedOES", server.Url + "OES/", "1");
            Ui.Show(() => new WizardMainForm());

            WizardTermsandConditions terms = Ui.Open<WizardTermsandConditions>();
            ChromiumWebBrowser page = Ui.Page(Ui.Get<Panel>(terms, "pnlTerms"));
            Button proceed = Ui.Get<Button>(terms, "btnProceed");
            // After half a second Proceed must still be disabled: it waits for the page's hidden
            // field.
            Thread.Sleep(500);
            Assert.False(Ui.Do(() => proceed.Enabled));
            page.SetElementValue("hdnChecked", "true");
            Ui.Wait(() => proceed.Enabled);
            Ui.Press(proceed);

            WizardWebcamForm webcam = Ui.Open<WizardWebcamForm>();
            Button start = Ui.Get<Button>(webcam, "btnStartCamera"), yes = Ui.Get<Button>(webcam, "btnYesCam"), no = Ui.Get<Button>(webcam, "btnNoCam");
            Ui.Wait(() => start.Enabled);
            // The camera page's face count of 1 enables both answers. No is answered first and
            // gives the camera error, and the camera must then be started again.
            Ui.Press(start);
            page = Ui.Page(Ui.Get<Panel>(webcam, "pnlweb"));
            Thread.Sleep(1500);
            Assert.False(Ui.Do(() => yes.Enabled));
            page.SetElementValue("facecount", "1");
            Ui.Wait(() => no.Enabled);
            Ui.Press(no);
            Label error = Ui.Get<Label>(webcam, "lblErroMsg");
            Assert.Equal("Please check the Webcam or contact the System Administrator.", Ui.Wait(() => error.Visible ? error.Text : null));
            Ui.Wait(() => start.Enabled && start.Visible);
            Ui.Press(start);
            Ui.Page(Ui.Get<Panel>(webcam, "pnlweb")).SetElementValue("facecount", "1");
            Ui.Wait(() => yes.Enabled);
            Ui.Press(yes);

            WizardMicrophoneForm microphone = Ui.Open<WizardMicrophoneForm>();
            Button startStop = Ui.Get<Button>(microphone, "btnStartMic"), next = Ui.Get<Button>(microphone, "btnNext");
            Panel micPanel = Ui.Get<Panel>(microphone, "pnlMic");
            // Start and stop without a signal fail. Setting frequencyBinCount between start and
            // stop passes and enables Next.
            Ui.Press(startStop);
            Ui.Page(micPanel);
            Ui.Press(startStop);
            error = Ui.Get<Label>(microphone, "lblErroMsg");
            Assert.Equal("Please check the Microphone or contact the System Administrator.", Ui.Wait(() => error.Visible ? error.Text : null));
            Assert.False(Ui.Do(() => next.Enabled));
            Ui.Press(startStop);
            Ui.Page(micPanel).SetElementValue("frequencyBinCount", "1024");
            Ui.Press(startStop);
            Ui.Wait(() => next.Enabled);
            Ui.Press(next);

            WizardKeyboardForm keyboard = Ui.Open<WizardKeyboardForm>();
            Label letter = Ui.Get<Label>(keyboard, "lblSubText");
            // A key that is not the shown letter shows the keyboard error.
            Ui.X("type", "1");
            error = Ui.Get<Label>(keyboard, "lblErroMsg");
            Assert.Equal("Please check the Keyboard or contact the System Administrator.", Ui.Wait(() => error.Visible ? error.Text : null));
            next = Ui.Get<Button>(keyboard, "btnNext");
            // The number of letters comes from the string setting keyboardRandomCount.
            for (int key = 0; key < Convert.ToInt32(clsGetSettings.keyboardRandomCount); key++)
            {
                // The next letter may be the same one: the count of correct keys tells the key was taken.
                // The first letter's key is pressed without Shift.
                int turns = Ui.Do(() => Ui.Get<int>(keyboard, "KeyboardTurns"));
                // The letter is read again each turn, and the wait for KeyboardTurns to grow tells
                // the key was taken.
                Ui.X("type", key == 0 ? Ui.Do(() => letter.Text).ToLower() : Ui.Do(() => letter.Text));
                Ui.Wait(() => Ui.Get<int>(keyboard, "KeyboardTurns") > turns);
            }
            Ui.Wait(() => next.Enabled);
            Ui.Press(next);

            WizardMouseForm mouse = Ui.Open<WizardMouseForm>();
            PictureBox ball = Ui.Get<PictureBox>(mouse, "picDrag"), box = Ui.Get<PictureBox>(mouse, "picDrop");
            Button finish = Ui.Get<Button>(mouse, "btnFinish");
            Point from = Ui.Centre(ball), to = Ui.Centre(box);
            // A click on the ball without a drag shows the mouse error.
            Ui.X("mousemove", from.X, from.Y, "mousedown", 1, "mouseup", 1);
            error = Ui.Get<Label>(mouse, "lblErroMsg");
            Assert.Equal("Please check the Mouse or contact the System Administrator.", Ui.Wait(() => error.Visible ? error.Text : null));
            Ui.X("mousedown", 1);
            // The drag moves in five equal steps, 0.3 s apart; multiplying before dividing puts
            // step 5 exactly on the box. From (100,100) to (350,200), for example, step 1 is
            // (150,120).
            for (int step = 1; step <= 5; step++)
                Ui.X("sleep", 0.3, "mousemove", from.X + (to.X - from.X) * step / 5, from.Y + (to.Y - from.Y) * step / 5);
            Ui.X("sleep", 0.3, "mouseup", 1);
            Ui.Wait(() => finish.Enabled);
            Ui.Press(finish);

            // Finish opens the browser on the event-selection page and hides the wizard; Single
            // requires exactly one wizard.
            Assert.Equal(server.Url + "OES/login/eventSelection", Ui.Wait(() => Global.Instance.mainForm?.webView?.Address));
            Assert.False(Ui.Do(() => Application.OpenForms.OfType<WizardMainForm>().Single().Visible));
            Assert.True(Ui.NoMessage());
        }

        // Registration: SBMainForm opens the form its RegUI setting names.

        private static T StartBrowser<T>() where T : Form
        {
            // The main window shows the registration form its RegUI setting names, and the first
            // visible one of type T is returned.
            Ui.Show(() => new SBMainForm());
            return Ui.Open<T>();
        }

        /// <summary>
        /// This waits until a main window exists and its browser has an address.
        /// </summary>
        private static string BrowserAddress() => Ui.Wait(() => Global.Instance.mainForm?.webView?.Address);

        [Fact]
        public void LocalServerRegistrationFailsWithoutAnAnsweringServerAndOpensTheOneThatAnswers()
        {
            // The saved server is a port where nothing answers.
            Settings("cyririo", "http://127.0.0.1:" + ExamServerFixture.FreePort() + "/OES/");
            frmRegistration_cyririo registration = StartBrowser<frmRegistration_cyririo>();
            Ui.Do(() => Ui.Get<RadioButton>(registration, "rdOffline").Checked = true);
            Ui.Click(Ui.Get<Button>(registration, "btnStartPrcd"));
            Assert.Equal(clsLocalization.getResource("ResIfExceptionCought"), Ui.Message());
            Label adminSettings = Ui.Get<Label>(registration, "lblAdminSettings");
            Ui.Wait(() => adminSettings.Visible && Ui.Get<Label>(registration, "lblOESRegCheckFail").Visible);
            Ui.Click(adminSettings);

            // No exam server answers on this machine.
            TextBox host = Ui.Get<TextBox>(registration, "txtOESIp");
            // Nothing answers on this machine either, so authentication fails and the form stays
            // shown.
            Ui.Type(host, "127.0.0.1");
            Ui.Click(Ui.Get<Button>(registration, "btnAuth"));
            Assert.Equal(clsLocalization.getResource("ResIfExceptionCought"), Ui.Message());
            Assert.True(Ui.Do(() => registration.Visible && Ui.Get<Label>(registration, "lblOESAuthFail").Visible));

            // This host reaches the fixture through the proxy. The opened address uses port 2020,
            // and the venue code comes from the answer.
            Ui.Type(host, "oes.venue.example");
            Ui.Click(Ui.Get<Button>(registration, "btnAuth"));
            Assert.Equal("http://oes.venue.example:2020/OES/login/eventSelection", BrowserAddress());
            Assert.Equal("VENUE01", Global.Instance.venueCode);
        }

        [Fact]
        public void SavedLocalServerIsCheckedAndOpened()
        {
            // A saved server that answers is checked and opened without the admin settings.
            Settings("cyririo", "http://oes.venue.example:2020/OES/");
            frmRegistration_cyririo registration = StartBrowser<frmRegistration_cyririo>();
            Ui.Do(() => Ui.Get<RadioButton>(registration, "rdOffline").Checked = true);
            Ui.Click(Ui.Get<Button>(registration, "btnStartPrcd"));
            Assert.Equal("http://oes.venue.example:2020/OES/login/eventSelection", BrowserAddress());
        }

        [Fact]
        public void OnlineEventRegistrationRefusesAWrongSupervisorPasswordAndOpensTheEvent()
        {
            Settings("cyririo", "");
            frmRegistration_cyririo registration = StartBrowser<frmRegistration_cyririo>();
            Ui.Do(() => Ui.Get<RadioButton>(registration, "rdOnline").Checked = true);
            Ui.Click(Ui.Get<Button>(registration, "btnStartPrcd"));
            DataGridView events = Ui.Get<DataGridView>(registration, "gvOnline");
            // The first cell of the first row holds the event name; null keeps the wait going
            // until the grid is visible.
            Assert.Equal("Practical examination, December session", Ui.Wait(() => events.Visible ? events.Rows[0].Cells[0].Value : null));
            // A click on row 0, column 1 chooses the event and shows the venue code and password
            // panel.
            Ui.Raise(events, "CellClick", new DataGridViewCellEventArgs(1, 0));

            TextBox venueCode = Ui.Get<TextBox>(registration, "txtVenueCode"), password = Ui.Get<TextBox>(registration, "txtSuperVisorPwd");
            Ui.Wait(() => Ui.Get<Panel>(registration, "pnlVenueCodeSetting").Visible);
            Ui.Type(venueCode, "VENUE01");
            Ui.Type(password, "supervisor02");
            Ui.Click(Ui.Get<Button>(registration, "btnValidate"));
            // A wrong password shows the message and clears both fields.
            Assert.Equal(clsLocalization.getResource("ResPlChkVenueCodeNPwd"), Ui.Message());
            Ui.Wait(() => venueCode.Text == "" && password.Text == "");

            Ui.Type(venueCode, "VENUE01");
            Ui.Type(password, "supervisor01");
            Ui.Click(Ui.Get<Button>(registration, "btnValidate"));
            // The right pair opens the event's login page, with the event's number in the query.
            Assert.Equal("http://oes.venue.example:2020/OES/examClient/login?examEventID=14", BrowserAddress());
        }

        [Fact]
        public void EraRegistrationFailsForAnOesServerWithoutVenueAndOpensTheEraServer()
        {
            Settings("elbezo", "");
            frmRegistration_elbezo registration = StartBrowser<frmRegistration_elbezo>();
            Ui.Type(Ui.Get<TextBox>(registration, "txtERAIp"), "era.venue.example");
            // The OES server given under the advance settings is registered to no venue yet.
            Ui.Click(Ui.Get<Label>(registration, "lblAdvanceSetting"));
            TextBox oes = Ui.Get<TextBox>(registration, "txtOESIp");
            Ui.Type(oes, "new.venue.example");
            Ui.Click(Ui.Get<Button>(registration, "btnAuth"));
            // Authentication runs in the background worker, so the labels are read only after it
            // stops.
            Ui.Wait(() => !Ui.Get<System.ComponentModel.BackgroundWorker>(registration, "AuthBackgroundWorker").IsBusy);
            // Only the OES server failed: its failure label shows, the ERA one does not, and the
            // form stays open.
            Assert.True(Ui.Do(() => registration.Visible && Ui.Get<Label>(registration, "lblOESAuthFail").Visible && !Ui.Get<Label>(registration, "lblERAAuthFail").Visible));

            Ui.Type(oes, "oes.venue.example");
            Ui.Click(Ui.Get<Button>(registration, "btnAuth"));
            // With a registered OES server, the ERA server's event-selection page opens.
            Assert.Equal("http://era.venue.example:2020/ERA/login/eventSelection", BrowserAddress());
        }
    }
}
