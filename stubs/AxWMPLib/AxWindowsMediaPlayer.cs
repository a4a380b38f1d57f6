// Stands in for the Windows Media Player ActiveX control (AxWMPLib.AxWindowsMediaPlayer and the
// WMPLib interfaces it hands out). A media player is a renderer: this plain control keeps the URL and
// volume the program sets; play and stop make no sound.
using System.ComponentModel;
using System.Windows.Forms;

namespace AxWMPLib
{
    public class AxWindowsMediaPlayer : Control, ISupportInitialize
    {
        private readonly Player player = new Player();

        /// <summary>The saved control state the designer hands over; kept as given.</summary>
        public AxHost.State OcxState { get; set; }

        /// <summary>The media to play.</summary>
        public string URL { get; set; }

        public WMPLib.IWMPSettings settings
        {
            get { return player; }
        }

        public WMPLib.IWMPControls Ctlcontrols
        {
            get { return player; }
        }

        void ISupportInitialize.BeginInit() { }

        void ISupportInitialize.EndInit() { }

        private class Player : WMPLib.IWMPSettings, WMPLib.IWMPControls
        {
            public int volume { get; set; } = 50;

            public void play() { }

            public void stop() { }
        }
    }
}

namespace WMPLib
{
    public interface IWMPSettings
    {
        int volume { get; set; }
    }

    public interface IWMPControls
    {
        void play();
        void stop();
    }
}
