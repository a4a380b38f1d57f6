// Stands in for the Shockwave Flash ActiveX control (AxShockwaveFlashObjects.AxShockwaveFlash). Flash
// is a renderer: this plain control draws no movie. A movie talks to its host through fscommand(),
// which the control passes on as the FSCommand event; here RaiseOnFSCommand does what the movie's
// fscommand() call would.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxShockwaveFlashObjects
{
    public class AxShockwaveFlash : Control, ISupportInitialize
    {
        /// <summary>The saved control state the designer hands over; kept as given.</summary>
        public AxHost.State OcxState { get; set; }

        public event _IShockwaveFlashEvents_FSCommandEventHandler FSCommand;

        public void Zoom(int factor) { }

        public void LoadMovie(int layer, string url) { }

        public void Play() { }

        public void Rewind() { }

        public void Stop() { }

        /// <summary>Raises FSCommand as the movie's fscommand(command, args) does.</summary>
        public void RaiseOnFSCommand(string command, string args)
        {
            FSCommand?.Invoke(this, new _IShockwaveFlashEvents_FSCommandEvent(command, args));
        }

        void ISupportInitialize.BeginInit() { }

        void ISupportInitialize.EndInit() { }
    }

    public delegate void _IShockwaveFlashEvents_FSCommandEventHandler(object sender, _IShockwaveFlashEvents_FSCommandEvent e);

    public class _IShockwaveFlashEvents_FSCommandEvent
    {
        public string command;
        public string args;

        public _IShockwaveFlashEvents_FSCommandEvent(string command, string args)
        {
            this.command = command;
            this.args = args;
        }
    }
}
