// Stands in for CefSharp.WinForms.ChromiumWebBrowser, the Chromium browser control. It renders no HTML:
// it loads the address through the registered request and resource handlers as the engine calls them,
// raises the load events, keeps the scripts run on the page and the objects bound for its JavaScript,
// and answers document.getElementById('x').value from the page's input values, which a test or
// example may change as the user acting on the page would.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace CefSharp.WinForms
{
    public class ChromiumWebBrowser : Control, IWebBrowser
    {
        private static long requestCount;
        private readonly Browser browser;
        private readonly Dictionary<string, object> elementValues = new Dictionary<string, object>();
        private readonly List<string> executedScripts = new List<string>();

        /// <summary>
        /// The request context is ignored here, unlike CefSharp, which uses it for the browser.
        /// </summary>
        public ChromiumWebBrowser(string address, IRequestContext requestContext = null)
        {
            Address = address;
            browser = new Browser(this);
            Dock = DockStyle.Fill;
            BackColor = Color.White;
        }

        public event EventHandler<AddressChangedEventArgs> AddressChanged;
        public event EventHandler<StatusMessageEventArgs> StatusMessage;
        public event EventHandler<LoadingStateChangedEventArgs> LoadingStateChanged;
        public event EventHandler<FrameLoadEndEventArgs> FrameLoadEnd;
        public event EventHandler IsBrowserInitializedChanged;

        public string Address { get; private set; }
        public bool IsBrowserInitialized { get; private set; }
        public bool IsLoading { get; private set; }
        public bool CanExecuteJavascriptInMainFrame { get; private set; }
        public IJavascriptObjectRepository JavascriptObjectRepository { get; } = new JavascriptObjectRepository();
        public IRequestHandler RequestHandler { get; set; }
        public ILifeSpanHandler LifeSpanHandler { get; set; }
        public IContextMenuHandler MenuHandler { get; set; }
        public IDownloadHandler DownloadHandler { get; set; }

        /// <summary>The scripts run on the page so far, in order.</summary>
        public IList<string> ExecutedScripts
        {
            get { lock (executedScripts) return executedScripts.ToArray(); }
        }

        /// <summary>Sets the value of a page element, as the user typing or ticking on the page would.</summary>
        public void SetElementValue(string id, object value)
        {
            lock (elementValues) elementValues[id] = value;
        }

        public IBrowser GetBrowser()
        {
            return IsBrowserInitialized ? browser : null;
        }

        /// <summary>
        /// The browser is created with the control's window, once the code that created the window
        /// has returned, as the engine creates it on its own; then the start address loads.
        /// </summary>
        protected override void OnHandleCreated(EventArgs e)
        {
            base.OnHandleCreated(e);
            BeginInvoke(new Action(() =>
            {
                if (!IsBrowserInitialized)
                {
                    IsBrowserInitialized = true;
                    IsBrowserInitializedChanged?.Invoke(this, EventArgs.Empty);
                    if (!string.IsNullOrEmpty(Address))
                    {
                        Load(Address);
                    }
                }
            }));
        }

        public void Load(string url)
        {
            Address = url;
            Invalidate();
            if (IsBrowserInitialized)
            {
                IsLoading = true;
                Task.Run(() => Navigate(url));
            }
        }

        private void Navigate(string url)
        {
            AddressChanged?.Invoke(this, new AddressChangedEventArgs(browser, url));
            LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(browser, true));
            StatusMessage?.Invoke(this, new StatusMessageEventArgs(browser, url));
            CanExecuteJavascriptInMainFrame = false;
            var request = new Request(url, "GET", (ulong)Interlocked.Increment(ref requestCount));
            int statusCode = 0;
            bool cancelled = RequestHandler != null && RequestHandler.OnBeforeBrowse(this, browser, browser, request, false, false);
            if (!cancelled)
            {
                bool disableDefaultHandling = false;
                // Unlike CefSharp, disableDefaultHandling is ignored: a null handler with it set
                // still loads the address instead of cancelling the request.
                IResourceRequestHandler resourceRequestHandler = RequestHandler?.GetResourceRequestHandler(this, browser, browser, request, true, false, null, ref disableDefaultHandling);
                var callback = new RequestCallback();
                UrlRequestStatus status = UrlRequestStatus.Canceled;
                string mimeType = "text/html";
                byte[] body = new byte[0];
                // ContinueAsync counts as Continue at once: the stub never waits for the callback,
                // whose Continue and Cancel do nothing, unlike CefSharp.
                if (resourceRequestHandler == null || resourceRequestHandler.OnBeforeResourceLoad(this, browser, browser, request, callback) != CefReturnValue.Cancel)
                {
                    try
                    {
                        // Only this stub's ResourceHandler is read; any other IResourceHandler is
                        // dropped and the address is fetched instead, unlike CefSharp, which reads
                        // the handler returned.
                        var resourceHandler = resourceRequestHandler?.GetResourceHandler(this, browser, browser, request) as ResourceHandler;
                        if (resourceHandler != null)
                        {
                            using (resourceHandler)
                            using (var memory = new MemoryStream())
                            {
                                resourceHandler.Stream.CopyTo(memory);
                                body = memory.ToArray();
                                statusCode = resourceHandler.StatusCode;
                                mimeType = resourceHandler.MimeType;
                            }
                        }
                        else
                        {
                            body = Fetch(new Uri(url), out statusCode, out mimeType);
                        }
                        status = UrlRequestStatus.Success;
                    }
                    catch (Exception)
                    {
                        status = UrlRequestStatus.Failed;
                    }
                    var response = new Response(statusCode, mimeType);
                    // The result is ignored, unlike CefSharp, where returning true restarts the
                    // request as the handler changed it.
                    resourceRequestHandler?.OnResourceResponse(this, browser, browser, request, response);
                    resourceRequestHandler?.OnResourceLoadComplete(this, browser, browser, request, response, status, body.Length);
                }
                callback.Dispose();
                ReadInputValues(Encoding.UTF8.GetString(body));
                CanExecuteJavascriptInMainFrame = true;
                FrameLoadEnd?.Invoke(this, new FrameLoadEndEventArgs(browser, browser, statusCode));
            }
            IsLoading = false;
            StatusMessage?.Invoke(this, new StatusMessageEventArgs(browser, ""));
            LoadingStateChanged?.Invoke(this, new LoadingStateChangedEventArgs(browser, false));
        }

        /// <summary>Gets a document from disk or over HTTP, keeping the status of an error response.</summary>
        private static byte[] Fetch(Uri uri, out int statusCode, out string mimeType)
        {
            if (uri.IsFile)
            {
                statusCode = 200;
                mimeType = "text/html";
                return File.ReadAllBytes(uri.LocalPath);
            }
            HttpWebResponse response;
            try
            {
                response = (HttpWebResponse)WebRequest.Create(uri).GetResponse();
            }
            catch (WebException ex) when (ex.Response != null)
            {
                response = (HttpWebResponse)ex.Response;
            }
            using (response)
            using (var memory = new MemoryStream())
            {
                response.GetResponseStream().CopyTo(memory);
                statusCode = (int)response.StatusCode;
                // The whole Content-Type header, charset included, becomes the mime type, where
                // CefSharp gives the mime type alone.
                mimeType = response.ContentType;
                return memory.ToArray();
            }
        }

        /// <summary>The page's input elements with an id start with the value written in the page.</summary>
        private void ReadInputValues(string html)
        {
            lock (elementValues)
            {
                elementValues.Clear();
                foreach (Match input in Regex.Matches(html, "<input\\b[^>]*>", RegexOptions.IgnoreCase))
                {
                    Match id = Regex.Match(input.Value, "\\bid\\s*=\\s*[\"']([^\"']*)[\"']", RegexOptions.IgnoreCase);
                    Match value = Regex.Match(input.Value, "\\bvalue\\s*=\\s*[\"']([^\"']*)[\"']", RegexOptions.IgnoreCase);
                    if (id.Success)
                    {
                        elementValues[id.Groups[1].Value] = value.Success ? value.Groups[1].Value : "";
                    }
                }
            }
        }

        private void RunScript(string script)
        {
            lock (executedScripts) executedScripts.Add(script);
        }

        /// <summary>
        /// Only a lone document.getElementById('id').value expression is answered; every other
        /// script succeeds with a null result and changes nothing, unlike CefSharp, which runs it.
        /// </summary>
        private JavascriptResponse Evaluate(string script)
        {
            RunScript(script);
            Match element = Regex.Match(script, "^\\s*document\\.getElementById\\(\\s*['\"]([^'\"]+)['\"]\\s*\\)\\.value\\s*;?\\s*$");
            if (!element.Success)
            {
                return new JavascriptResponse { Success = true };
            }
            lock (elementValues)
            {
                if (elementValues.TryGetValue(element.Groups[1].Value, out object value))
                {
                    return new JavascriptResponse { Success = true, Result = value };
                }
            }
            return new JavascriptResponse { Success = false, Message = "Uncaught TypeError: Cannot read properties of null (reading 'value')" };
        }

        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            // No page is rendered: the control paints its address in grey.
            TextRenderer.DrawText(e.Graphics, Address ?? "", Font, new Point(8, 8), Color.DimGray);
        }

        /// <summary>The browser, its host and its main frame in one.</summary>
        private class Browser : IBrowser, IBrowserHost, IFrame
        {
            private readonly ChromiumWebBrowser owner;

            public Browser(ChromiumWebBrowser owner)
            {
                this.owner = owner;
            }

            public IFrame MainFrame => this;
            public bool IsMain => true;
            public string Url => owner.Address;
            public IBrowserHost GetHost() => this;
            /// <summary>
            /// ignoreCache is dropped; the address is loaded again through Load.
            /// </summary>
            public void Reload(bool ignoreCache = false) => owner.Load(owner.Address);
            /// <summary>
            /// Does nothing, unlike CefSharp, which closes an open DevTools window.
            /// </summary>
            public void CloseDevTools() { }
            public void ExecuteJavaScriptAsync(string code, string scriptUrl = "about:blank", int startLine = 1) => owner.RunScript(code);

            public Task<JavascriptResponse> EvaluateScriptAsync(string script, string scriptUrl = "about:blank", int startLine = 1, TimeSpan? timeout = null)
            {
                return Task.FromResult(owner.Evaluate(script));
            }
        }

        private class Request : IRequest
        {
            public Request(string url, string method, ulong identifier)
            {
                Url = url; Method = method; Identifier = identifier;
            }
            public string Url { get; }
            public string Method { get; }
            public ulong Identifier { get; }
        }

        private class Response : IResponse
        {
            public Response(int statusCode, string mimeType)
            {
                StatusCode = statusCode; MimeType = mimeType;
            }
            public int StatusCode { get; }
            public string MimeType { get; }
        }

        private class RequestCallback : IRequestCallback
        {
            public bool IsDisposed { get; private set; }
            public void Continue(bool allow) { }
            public void Cancel() { }
            public void Dispose() { IsDisposed = true; }
        }
    }
}
