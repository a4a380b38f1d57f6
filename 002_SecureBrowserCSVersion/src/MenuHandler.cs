using CefSharp;
using CefSharp.Handler;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Shows no context menu in the exam browser.
    /// </summary>
    public class MenuHandler : ContextMenuHandler
    {
        protected override void OnBeforeContextMenu(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IContextMenuParams parameters, IMenuModel model)
        {
            model.Clear();
        }
    }
}
