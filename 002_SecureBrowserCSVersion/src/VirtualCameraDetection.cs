using EvidenceRepository;
using System.Collections.Generic;

namespace Secure_Browser_CS_Version
{
    /// <summary>
    /// Lists the cameras by their display names, so that the exam page can tell virtual cameras
    /// from real ones.
    /// </summary>
    public static class VirtualCameraDetection
    {
        public static List<string> GetCameraDisplayNames()
        {
            return EvidenceLibrary.Instance.AvailableVideoInputDevices;
        }
    }
}
