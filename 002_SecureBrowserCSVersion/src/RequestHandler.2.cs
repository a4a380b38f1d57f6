/*
 * Supplies the embedded Chromium browser's request hooks: any URL containing "mosbFolder" is
 * served by a local file resource handler built from the text after that marker, and every other
 * hook either does nothing or returns false. The credential, certificate, quota and
 * client-certificate callbacks are disposed without being continued.
 */
using System;
using System.Linq;
using CefSharp;
using CefSharp.Handler;

namespace Secure_Browser_CS_Version
{
    public class RequestHandler : IRequestHandler
    {
        bool IRequestHandler.GetAuthCredentials(IWebBrowser chromiumWebBrowser, IBrowser browser, string originUrl, bool isProxy, string host, int port, string realm, string scheme, IAuthCallback callback)
        {
            // The callback is disposed unused and false is returned, so no credentials are
            // supplied and the request does not continue with authentication.
            callback.Dispose();
            return false;
        }

        IResourceRequestHandler IRequestHandler.GetResourceRequestHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool isNavigation, bool isDownload, string requestInitiator, ref bool disableDefaultHandling)
        {
            // Splitting on the first "mosbFolder" and taking element 1 gives the rest of the URL,
            // so ".../mosbFolder/a/b.html" yields "/a/b.html"; returning null leaves other
            // requests to default handling.
            if (request.Url.Contains("mosbFolder"))
            {
                return new LocalFileResourceHandlerFactory(request.Url.Split(new string[] { "mosbFolder" }, StringSplitOptions.None)[1]);
            }
            return null;
        }

        bool IRequestHandler.OnBeforeBrowse(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request, bool userGesture, bool isRedirect)
        {
            // Returning false lets every navigation proceed.
            return false;
        }

        bool IRequestHandler.OnCertificateError(IWebBrowser chromiumWebBrowser, IBrowser browser, CefErrorCode errorCode, string requestUrl, ISslInfo sslInfo, IRequestCallback callback)
        {
            // The callback is disposed unused, so certificate errors are never overridden.
            callback.Dispose();
            return false;
        }

        void IRequestHandler.OnDocumentAvailableInMainFrame(IWebBrowser chromiumWebBrowser, IBrowser browser)
        {
            
        }

        bool IRequestHandler.OnOpenUrlFromTab(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, string targetUrl, WindowOpenDisposition targetDisposition, bool userGesture)
        {
            // Returning false leaves opening URLs from tabs to the browser's default behaviour.
            return false;
        }
    
        void IRequestHandler.OnPluginCrashed(IWebBrowser chromiumWebBrowser, IBrowser browser, string pluginPath)
        {
            
        }

        bool IRequestHandler.OnQuotaRequest(IWebBrowser chromiumWebBrowser, IBrowser browser, string originUrl, long newSize, IRequestCallback callback)
        {
            callback.Dispose();
            return false;
        }

        void IRequestHandler.OnRenderProcessTerminated(IWebBrowser chromiumWebBrowser, IBrowser browser, CefTerminationStatus status)
        {
            
        }

        void IRequestHandler.OnRenderViewReady(IWebBrowser chromiumWebBrowser, IBrowser browser)
        {
            
        }

        bool IRequestHandler.OnSelectClientCertificate(IWebBrowser chromiumWebBrowser, IBrowser browser, bool isProxy, string host, int port, System.Security.Cryptography.X509Certificates.X509Certificate2Collection certificates, ISelectClientCertificateCallback callback)
        {
            callback.Dispose();
            return false;
        }
    }
}
