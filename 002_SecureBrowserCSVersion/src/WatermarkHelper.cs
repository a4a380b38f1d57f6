/*
 * Overlays a repeating, faint text watermark on pages shown in a CefSharp browser. Attach hooks
 * FrameLoadEnd so that every main-frame load calls InjectWatermark, which escapes the text, builds
 * a script and runs it in the main frame. The script replaces any earlier overlay found by its
 * element id, so reloads don't stack copies.
 */
using CefSharp;
using CefSharp.WinForms;
using System;

namespace Secure_Browser_CS_Version
{
    public static class WatermarkHelper
    {
        /// <summary>
        /// Invokes the watermark function on every page load end event.
        /// </summary>
        /// <param name="browser"></param>
        /// <param name="watermarkText"></param>
        public static void Attach(ChromiumWebBrowser browser, string watermarkText)
        {
            if (browser == null)
                return;

            // Each call adds another handler and nothing detaches it; attaching twice runs the
            // injection twice per load, though the second run replaces the first overlay.
            browser.FrameLoadEnd += (sender, e) =>
            {
                // Sub-frame loads such as iframes are ignored, so the overlay is only built in the
                // top document.
                if (!e.Frame.IsMain)
                    return;

                InjectWatermark(browser, watermarkText);
            };
        }

        /// <summary>
        /// Declared async void, so callers can't await it or observe failures; every exception is
        /// swallowed by the catch below.
        /// </summary>
        private static async void InjectWatermark(
        ChromiumWebBrowser browser,
        string watermarkText)
        {
            try
            {
                // Skips injection when the browser or its main-frame JavaScript context is not
                // ready; nothing retries until the next load.
                if (!browser.IsBrowserInitialized ||
                    !browser.CanExecuteJavascriptInMainFrame)
                    return;

                // Escapes the text for the single-quoted JS literal: for example, a'b followed by
                // CR LF and c becomes a\'b\nc, which JavaScript reads back as a'b, a newline, then
                // c.
                string safeText = (watermarkText ?? "").Replace("\\", "\\\\").Replace("'", "\\'").Replace("\r", "").Replace("\n", "\\n");

                // Tiles marks every 200 px across and 110 px down the full scroll size. For a 1000
                // by 550 page, x takes 0 to 800 and y takes 0 to 440, giving 25 marks;
                // pointer-events none lets clicks pass through.
                string script = $@"
                                (function() {{

                                    var old = document.getElementById('globalWatermarkContainer');
                                    if (old) old.remove();

                                    var container = document.createElement('div');
                                    container.id = 'globalWatermarkContainer';

                                    container.style.position = 'fixed';
                                    container.style.top = '0';
                                    container.style.left = '0';
                                    container.style.width = '100%';
                                    container.style.height = '100%';
                                    container.style.zIndex = '999999';
                                    container.style.pointerEvents = 'none';
                                    container.style.overflow = 'hidden';

                                    var width = Math.max(document.body.scrollWidth, document.documentElement.scrollWidth);
                                    var height = Math.max(document.body.scrollHeight, document.documentElement.scrollHeight);

                                    var horizontalSpacing = 200;
                                    var verticalSpacing = 110;

                                    for (var y = 0; y < height; y += verticalSpacing) {{
                                        for (var x = 0; x < width; x += horizontalSpacing) {{

                                            var mark = document.createElement('div');
                                            mark.innerText = '{safeText}';

                                            mark.style.position = 'absolute';
                                            mark.style.left = x + 'px';
                                            mark.style.top = y + 'px';
                                            mark.style.fontSize = '20px';
                                           //mark.style.color = 'rgba(150,150,150,0.15)';
                                           mark.style.color = 'rgba(0,0,0,0.10)';
                                            mark.style.transform = 'rotate(-45deg)';
                                            mark.style.whiteSpace = 'nowrap';

                                            container.appendChild(mark);
                                        }}
                                    }}

                                    document.body.appendChild(container);

                                }})();";

                await browser.GetMainFrame().EvaluateScriptAsync(script);
            }
            catch (Exception)
            {
                // Prevent UI freeze if JS fails
            }
        }
    }
}
