/*
 * Starts the two external programs an ERATRAC task needs: the TrackerX executable, and a template
 * file downloaded from the exam server and opened. Each starter stores the new process id in a
 * form field and waits until that process is idle for input. PreLoadSettings runs both starters on
 * separate threads and joins them. It then treats appCloseReason "0" as a failed start. Either
 * starter sets that value when anything throws, and also logs and shows the error and marks the
 * question for reload.
 */
using System.Runtime.InteropServices;

namespace PracticalOES;

public partial class frmPerformPractical : global::System.Windows.Forms.Form
{
    private void startTrackerX()
    {
        try
        {
            // The tick count gives each run its own JSON file name. The path is handed to TrackerX
            // as its only command-line argument.
            trackerXJsonFile = global::PracticalOES.My.MyProject.Application.Info.DirectoryPath + @"\TrackerX\json\" + global::System.DateTime.Now.Ticks.ToString() + ".json";


            global::System.Diagnostics.Process objPP = global::System.Diagnostics.Process.Start(global::PracticalOES.My.MyProject.Application.Info.DirectoryPath + @"\TrackerX\TrackerX.exe", trackerXJsonFile);
            trackerApplicationId = objPP.Id;
            global::System.Diagnostics.Process.GetProcessById(trackerApplicationId).WaitForInputIdle();

        }

        catch (global::System.Exception e)
        {
            objLog.WriteToErrorLog(e.Message, e.StackTrace, "ERROR");
            _ = global::System.Windows.Forms.MessageBox.Show(e.Message, "Program Error Message!!! Contact your Support Executive", global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Stop);
            modDeclarations.blReloadPracticalQuestion = true;
            modDeclarations.appCloseReason = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(0);
        }
    }

    private void startTemplateApplication()
    {
        try
        {

            // A name that is empty, blank or the text "null" starts no template, and the method
            // returns without error.
            if ((((strPRFileName ?? "") != "" & (strPRFileName ?? "") != "null" & !modDeclarations.IsDBNull(strPRFileName) & !string.IsNullOrEmpty(strPRFileName)) & !string.IsNullOrWhiteSpace(strPRFileName)))
            {
                trackerXTemplateFile = global::PracticalOES.My.MyProject.Application.Info.DirectoryPath + @"\TrackerX\templates\" + strPRFileName;
                string templateFolder = global::System.IO.Path.GetFullPath(global::PracticalOES.My.MyProject.Application.Info.DirectoryPath + @"\TrackerX\templates\");
                // GetFullPath resolves segments such as "..". A name that would land outside the
                // templates folder is refused before anything is deleted or downloaded.
                if (!global::System.IO.Path.GetFullPath(trackerXTemplateFile).StartsWith(templateFolder, global::System.StringComparison.OrdinalIgnoreCase))
                {
                    throw new global::System.IO.IOException("Invalid template file name: " + strPRFileName);
                }
                if (global::System.IO.File.Exists(trackerXTemplateFile))
                {
                    global::System.IO.File.Delete(trackerXTemplateFile);
                }
                global::PracticalOES.My.MyProject.Computer.Network.DownloadFile(modDeclarations.oesAppUrl + "resources/WebFiles/images/" + strPRFileName, trackerXTemplateFile);
                // Process.Start can return null, and then templateApplicationId keeps whatever
                // value it held before.
                global::System.Diagnostics.Process objPP = global::System.Diagnostics.Process.Start(trackerXTemplateFile);
                if (objPP != null)
                {
                    templateApplicationId = objPP.Id;
                    global::System.Diagnostics.Process.GetProcessById(templateApplicationId).WaitForInputIdle();
                }
            }
        }
        catch (global::System.Exception e)
        {
            objLog.WriteToErrorLog(e.Message, e.StackTrace, "ERROR");
            _ = global::System.Windows.Forms.MessageBox.Show(e.Message, "Program Error Message!!! Contact your Support Executive", global::System.Windows.Forms.MessageBoxButtons.OK, global::System.Windows.Forms.MessageBoxIcon.Stop);
            modDeclarations.blReloadPracticalQuestion = true;
            modDeclarations.appCloseReason = global::Microsoft.VisualBasic.CompilerServices.Conversions.ToString(0);
        }
    }
}
