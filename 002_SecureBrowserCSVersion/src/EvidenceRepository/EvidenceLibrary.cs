using System;
using System.Collections.Generic;
using System.Management;
using System.Runtime.InteropServices;

namespace EvidenceRepository
{
    /// <summary>
    /// The cameras and microphones attached to the machine.
    /// </summary>
    public class EvidenceLibrary
    {
        [StructLayout(LayoutKind.Sequential, CharSet = CharSet.Auto)]
        private struct WAVEINCAPS
        {
            public ushort wMid;
            public ushort wPid;
            public uint vDriverVersion;
            [MarshalAs(UnmanagedType.ByValTStr, SizeConst = 32)]
            public string szPname;
            public uint dwFormats;
            public ushort wChannels;
            public ushort wReserved1;
        }

        [DllImport("winmm.dll")]
        private static extern int waveInGetNumDevs();

        [DllImport("winmm.dll", CharSet = CharSet.Auto)]
        private static extern int waveInGetDevCaps(IntPtr uDeviceID, ref WAVEINCAPS pwic, int cbwic);

        public static EvidenceLibrary Instance { get; } = new EvidenceLibrary();

        /// <summary>
        /// Names of the cameras and imaging devices that Windows has installed.
        /// </summary>
        public List<string> AvailableVideoInputDevices
        {
            get
            {
                List<string> devices = new List<string>();
                using (ManagementObjectSearcher searcher = new ManagementObjectSearcher("SELECT Name FROM Win32_PnPEntity WHERE PNPClass = 'Camera' OR PNPClass = 'Image'"))
                {
                    foreach (ManagementBaseObject device in searcher.Get())
                    {
                        devices.Add(Convert.ToString(device["Name"]));
                    }
                }
                return devices;
            }
        }

        /// <summary>
        /// Names of the sound recording devices.
        /// </summary>
        public List<string> AvailableAudioInputDevices
        {
            get
            {
                List<string> devices = new List<string>();
                for (int i = 0; i < waveInGetNumDevs(); i++)
                {
                    WAVEINCAPS caps = new WAVEINCAPS();
                    if (waveInGetDevCaps((IntPtr)i, ref caps, Marshal.SizeOf(typeof(WAVEINCAPS))) == 0)
                    {
                        devices.Add(caps.szPname);
                    }
                }
                return devices;
            }
        }
    }
}
