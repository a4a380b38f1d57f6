/*
 * Declares an empty class with no fields, state or behavior.
 */
namespace PracticalOES.Secure_Browser_CS_Version
{
    class EvidenceHandler
    {
        public EvidenceHandler()
        {
        }
    }
}
