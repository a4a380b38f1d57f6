using CefSharp;
using CefSharp.Handler;
using System;
using System.IO;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Answers a request for an address containing "mosbFolder" with the file of that path in the
    /// program's mosbFolder folder.
    /// </summary>
    public class LocalFileResourceHandlerFactory : ResourceRequestHandler
    {
        private readonly string relativePath;

        public LocalFileResourceHandlerFactory(string relativePath)
        {
            this.relativePath = relativePath;
        }

        protected override IResourceHandler GetResourceHandler(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IRequest request)
        {
            string path = Uri.UnescapeDataString(relativePath.Split('?')[0]).TrimStart('/', '\\');
            string folder = Path.GetFullPath(Path.Combine(clsApplicationSettings.GetApplicationPath(), "mosbFolder")), file = Path.GetFullPath(Path.Combine(folder, path));
            // A path that leads out of mosbFolder is not answered from disk: the request goes on as usual.
            return file.StartsWith(folder + Path.DirectorySeparatorChar) ? ResourceHandler.FromFilePath(file) : null;
        }
    }
}
