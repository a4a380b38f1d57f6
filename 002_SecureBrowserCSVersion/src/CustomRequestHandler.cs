/*
 * Supplies CefSharp with a resource handler for every request: it ignores all request details and
 * creates a new CustomResourceRequestHandler bound to the same form each time, so only that
 * handler's static state is shared between requests.
 */
using CefSharp;
using CefSharp.Handler;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    public class CustomRequestHandler : CefSharp.Handler.RequestHandler
    {
        private readonly Form mainForm;

        public CustomRequestHandler(Form form)
        {
            mainForm = form;
        }

        protected override IResourceRequestHandler GetResourceRequestHandler(
         IWebBrowser chromiumWebBrowser,
         IBrowser browser,
         IFrame frame,
         IRequest request,
         bool isNavigation,
         bool isDownload,
         string requestInitiator,
         ref bool disableDefaultHandling)
        {
            return new CustomResourceRequestHandler(mainForm);
        }
    }

}
