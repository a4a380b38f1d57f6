// Stands in for CefSharp.WinForms.CefSettings (engine settings given to Cef.Initialize).
namespace CefSharp.WinForms
{
    public class CefSettings : CefSettingsBase
    {
    }
}
