// Stands in for CefSharp.Handler.ContextMenuHandler: the default context-menu handler that subclasses override.
namespace CefSharp.Handler
{
    /// <summary>
    /// Routes the interface call to an empty, overridable virtual method.
    /// </summary>
    public class ContextMenuHandler : IContextMenuHandler
    {
        protected virtual void OnBeforeContextMenu(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IContextMenuParams parameters, IMenuModel model)
        {
        }

        void IContextMenuHandler.OnBeforeContextMenu(IWebBrowser chromiumWebBrowser, IBrowser browser, IFrame frame, IContextMenuParams parameters, IMenuModel model)
            => OnBeforeContextMenu(chromiumWebBrowser, browser, frame, parameters, model);
    }
}
