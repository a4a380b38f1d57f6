using Microsoft.Win32;
using Secure_Browser_CS_Version;
using System;
using System.Threading;
using System.Windows.Forms;
using Xunit;

namespace SecureBrowser.Tests
{
    public class StartTests
    {
        [Fact]
        public void StartOpensTheMainWindowOnTheExamAddress()
        {
            // A first start: the settings key is written from the "url" argument.
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
            // The loading window of the update check may already belong to the other tests' UI thread.
            clsGetSettings.isUpdaterRequired = "false";
            // Under Mono the background workers of every window report to the first thread that ran
            // windows: that is the tests' UI thread, whichever test runs first.
            Ui.Do(() => true);
            Thread program = Ui.Run("http://127.0.0.1:5999/OES/");
            SBMainForm mainForm = Ui.Wait(() => Global.Instance.mainForm is SBMainForm form && form.Visible && form.webView != null && form.webView.IsBrowserInitialized && !form.webView.IsLoading ? form : null);

            Assert.NotNull(mainForm);
            Assert.True(mainForm.Visible);
            Assert.True(mainForm.webView.IsBrowserInitialized);
            Assert.Equal("http://127.0.0.1:5999/OES/login/eventSelection", mainForm.webView.Address);

            mainForm.Invoke(new Action(() =>
            {
                Global.Instance.appCloseFlg = true;
                Application.Exit();
            }));
            Assert.True(program.Join(TimeSpan.FromSeconds(30)));
            clsGetSettings.isUpdaterRequired = "true";
            Registry.LocalMachine.DeleteSubKeyTree(Global.Instance.baseKey, false);
        }
    }
}
