/*
 * Declares three monitor states, None, Extended and Cloned, numbered 0 to 2.
 */
namespace Secure_Browser_CS_Version
;

public enum MonitorState
{
    /// <summary>
    /// As value zero, None is what an unassigned MonitorState field holds.
    /// </summary>
    None,
    Extended,
    Cloned
}
