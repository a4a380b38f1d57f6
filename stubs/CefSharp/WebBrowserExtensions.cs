// Stands in for CefSharp's WebBrowserExtensions (script, reload and host calls on a browser).
using System;
using System.Threading.Tasks;

namespace CefSharp
{
    public static class WebBrowserExtensions
    {
        public static IFrame GetMainFrame(this IWebBrowser browser)
        {
            return browser.GetBrowser()?.MainFrame;
        }

        public static IBrowserHost GetBrowserHost(this IWebBrowser browser)
        {
            return browser.GetBrowser()?.GetHost();
        }

        /// <summary>
        /// Unlike CefSharp, nothing checks CanExecuteJavascriptInMainFrame, so a script sent
        /// mid-load is still kept; before initialization the null frame throws
        /// NullReferenceException.
        /// </summary>
        public static void ExecuteScriptAsync(this IWebBrowser browser, string script)
        {
            browser.GetMainFrame().ExecuteJavaScriptAsync(script);
        }

        public static Task<JavascriptResponse> EvaluateScriptAsync(this IWebBrowser browser, string script, TimeSpan? timeout = null)
        {
            return browser.GetMainFrame().EvaluateScriptAsync(script, timeout: timeout);
        }

        public static void Reload(this IWebBrowser browser, bool ignoreCache)
        {
            browser.GetBrowser().Reload(ignoreCache);
        }

        public static void CloseDevTools(this IWebBrowser browser)
        {
            browser.GetBrowserHost()?.CloseDevTools();
        }
    }
}
