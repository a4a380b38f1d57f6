using System;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    public static class ControlExtensions
    {
        /// <summary>
        /// Visible at the center of the control
        /// </summary>
        /// <param name="Control"></param>
        /// <param name="parentControl"></param>
        public static void visibleAtCenter(this Control Control, Control parentControl)
        {

            Control.Left = (parentControl.ClientSize.Width - Control.Width) / 2;
            Control.Top = (parentControl.ClientSize.Height - Control.Height) / 2;
            Control.Visible = true;
        }


        /// <summary>
        /// For executing the parent form task
        /// </summary>
        /// <param name="control"></param>
        /// <param name="action"></param>
        public static void InvokeOnUiThreadIfRequired(this Control control, Action action)
        {
            if (control.Disposing || control.IsDisposed || !control.IsHandleCreated)
            {
                return;
            }

            if (control.InvokeRequired)
            {

                control.BeginInvoke(action);
            }
            else
            {

                action();
            }
        }

        /// <summary>
        /// Runs the action on the control's UI thread and waits for it.
        /// </summary>
        public static void InvokeOnUiThread(this Control control, Action action)
        {
            control.Invoke(action);
        }

    }

}
