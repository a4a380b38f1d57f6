using EvidenceRepository;
using System;
using System.IO;
using System.Net;
using System.Windows.Forms;

namespace Secure_Browser_CS_Version
{
    class ValidationHelper
    {
        /// <summary>
        /// A HEAD request with a 15 second timeout checks the URL. GetResponse throws on error
        /// statuses as well as network failures.
        /// </summary>
        public bool CheckUrl(string url)
        {
            //Call the method that checks the URL exists.  
            try
            {
                //Create a Request object for the URL.
                WebRequest request = WebRequest.Create(url);

                request.Method = "HEAD";
                request.Timeout = 15000;
                
                //Get the response and check if there any exceptions occurs or not.
                using (request.GetResponse())
                {
                    //we are getting succefull url.
                    return true;
                }
            }
            catch (Exception ex)
            {
                //We are not getting success response
                MessageBox.Show("Unexpected error: " + ex.Message, "Secured Browser", MessageBoxButtons.OK, MessageBoxIcon.Error);
                // Environment.Exit does not return, so callers only ever get true.
                Environment.Exit(0);
                return false;
            }
        }//checkUrl() ends here.
    }//ValidationHelper Ends here.
}//namespace end here.
