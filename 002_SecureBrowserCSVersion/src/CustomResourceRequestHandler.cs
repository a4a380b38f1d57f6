/*
 * Watches page requests whose URL contains any of a fixed set of fragments, logging their
 * responses and warning the user about network trouble without ever blocking a load.
 * OnBeforeResourceLoad starts a one-shot 30-second timer for each matching request, and
 * OnResourceLoadComplete stops and discards it; if the timer fires first, it cancels the request
 * and raises an alert. A static flag shared by all instances allows one alert at a time; a timeout
 * or a failed load sets it and a successful load clears it. Alerts are marshalled onto the form's
 * UI thread because these callbacks may arrive on other threads.
 */
using CefSharp;
using CefSharp.Handler;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Timers;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    public class CustomResourceRequestHandler : ResourceRequestHandler
    {
        private readonly Form mainForm;
        /// <summary>
        /// Static, so one alert covers every handler instance; only a successful load of a matching
        /// URL sets it back to false.
        /// </summary>
        private static bool hasShownNetworkError = false;
        private const int CustomTimeoutMilliseconds = 30000; // 30 seconds

        /// <summary>
        /// Each entry is matched as a case-insensitive substring anywhere in the full URL, so a URL
        /// containing "/takeTest?id=5" matches "TakeTest".
        /// </summary>
        private readonly List<string> allowedUrls = new List<string>
        {
            "confExamHomePage", "instruction", "TakeTest", "QuestionContainer", "ProcessQuestion"
        };

        /// <summary>
        /// Keyed by the CEF request identifier; an entry lives from OnBeforeResourceLoad until the
        /// load completes or its timer fires, whichever comes first.
        /// </summary>
        private readonly Dictionary<ulong, System.Timers.Timer> requestTimers = new Dictionary<ulong, System.Timers.Timer>(); // track per-request timers

        public CustomResourceRequestHandler(Form form)
        {
            mainForm = form;
        }

        protected override CefReturnValue OnBeforeResourceLoad(
            IWebBrowser chromiumWebBrowser,
            IBrowser browser,
            IFrame frame,
            IRequest request,
            IRequestCallback callback)
        {
            ulong requestId = request.Identifier;

            // Requests that match nothing still continue below; they simply get no timeout timer.
            if (allowedUrls.Any(partial => request.Url.IndexOf(partial, StringComparison.OrdinalIgnoreCase) >= 0))
            {
                // Setup timeout timer for this request
                var timer = new System.Timers.Timer(CustomTimeoutMilliseconds);
                // Runs once on a thread-pool thread after 30000 ms if the load has not completed;
                // disposing here and removing the entry means OnResourceLoadComplete finds nothing
                // to stop later.
                timer.Elapsed += (s, e) =>
                {
                    timer.Stop();
                    timer.Dispose();

                    // Remove from tracking
                    requestTimers.Remove(requestId);

                    if (!hasShownNetworkError)
                    {
                        hasShownNetworkError = true;
                        ShowAlertOnUIThread("⚠️ Internet/network timeout!\n\nPlease close the browser and check internet connectivity.");
                    }

                    // Cancel the actual request if possible
                    if (!callback.IsDisposed)
                    {
                        callback.Cancel();
                        Console.WriteLine($"[TIMEOUT] Request to {request.Url} cancelled after {CustomTimeoutMilliseconds / 1000}s");
                    }
                };
                // With AutoReset false the timer fires at most once.
                timer.AutoReset = false;
                timer.Start();

                requestTimers[requestId] = timer; // store timer for cleanup later
            }

            // Every request proceeds; this handler only observes.
            return CefReturnValue.Continue;
        }

        protected override void OnResourceLoadComplete(
            IWebBrowser chromiumWebBrowser,
            IBrowser browser,
            IFrame frame,
            IRequest request,
            IResponse response,
            UrlRequestStatus status,
            long receivedContentLength)
        {
            ulong id = request.Identifier;

            // Clean up timeout timer if still running
            if (requestTimers.TryGetValue(id, out var timer))
            {
                // Stopping the timer here, before the 30 s run out, prevents a late timeout alert
                // for a request that did finish.
                timer.Stop();
                timer.Dispose();
                requestTimers.Remove(id);
            }

            if (allowedUrls.Any(partial => request.Url.IndexOf(partial, StringComparison.OrdinalIgnoreCase) >= 0))
            {
                Console.WriteLine($"[LOAD COMPLETE] {request.Url} => Status: {status}");

                // Only Success and Failed touch the flag; any other status leaves it as it is.
                if (status == UrlRequestStatus.Success)
                {
                    if (hasShownNetworkError)
                        hasShownNetworkError = false;
                }
                else if (status == UrlRequestStatus.Failed)
                {
                    // Skipped while the flag is already set, for example after a timeout, so a
                    // failure that follows adds no second message.
                    if (!hasShownNetworkError)
                    {
                        hasShownNetworkError = true;
                        string alertMessage = "⚠️ Internet/network issue detected!\n\nPlease close the browser and check internet connectivity.";
                        Console.WriteLine($"[ALERT] {alertMessage} (URL: {request.Url}, Status: {status})");
                        ShowAlertOnUIThread(alertMessage);
                    }
                }
            }
        }

        protected override bool OnResourceResponse(IWebBrowser chromiumWebBrowser,
            IBrowser browser,
            IFrame frame,
            IRequest request,
            IResponse response)
        {
            int statusCode = response.StatusCode;

            // Only GET and POST requests to matching URLs are logged; status 0 and codes of 400 or
            // more get an extra warning line, but nothing here alerts the user or changes the
            // flag.
            if (request.Method == "GET" || request.Method == "POST")
            {
                if (allowedUrls.Any(partial => request.Url.IndexOf(partial, StringComparison.OrdinalIgnoreCase) >= 0))
                {
                    Console.WriteLine($"[RESPONSE] [{request.Method}] {request.Url} => Status: {statusCode}");

                    if (statusCode == 0)
                    {
                        Console.WriteLine($"⚠️ Possible internet disconnection detected while requesting: {request.Url}");
                    }
                    else if (statusCode >= 400)
                    {
                        Console.WriteLine($"❌ Server/network error. Status: {statusCode} for {request.Url}");
                    }
                }
            }
            // Returning false leaves the request and its response as they are.
            return false;
        }

        /// <summary>
        /// BeginInvoke posts the dialog without waiting, so the calling CEF or timer thread is not
        /// held until the user closes the message box.
        /// </summary>
        private void ShowAlertOnUIThread(string message)
        {
            if (mainForm.InvokeRequired)
            {
                mainForm.BeginInvoke(new Action(() =>
                    MessageBox.Show(mainForm, message, "Network Timeout", MessageBoxButtons.OK, MessageBoxIcon.Warning)));
            }
            else
            {
                MessageBox.Show(mainForm, message, "Network Timeout", MessageBoxButtons.OK, MessageBoxIcon.Warning);
            }
        }
    }

}
