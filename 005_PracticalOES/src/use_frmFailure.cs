/*
 * Centres the failure popup inside the exam-form size passed to its constructor and plays a sound;
 * Try Again disposes the player, clears the shared clicked flag and closes.
 */
using System;
using System.Windows.Forms;
namespace PracticalOES
{
	public partial class use_frmFailure
	{
		public void Button1_Click(object sender, EventArgs e)
		{
			AxWindowsMediaPlayer1.Dispose();
			modDeclarations.clicked = false;
			this.Close();
		}
		private void frmWrong_Load(object sender, EventArgs e)
		{
			// Integer division: with a width of 1000 and this 449-pixel form, left = 551 / 2 =
			// 275.
			Left = checked((intExamFormWidth - Width) / 2);
			Top = checked((intExamFormHeight - Height) / 2);
			
			try {
				AxWindowsMediaPlayer1.URL = PracticalOES.My.MyProject.Application.Info.DirectoryPath + "/Files/wrongStepMusic.mp3";
				AxWindowsMediaPlayer1.Visible = false;
				AxWindowsMediaPlayer1.settings.volume = 100;
				AxWindowsMediaPlayer1.Ctlcontrols.play();
			} catch (Exception ex) {
				modDeclarations.use_objLog.WriteToErrorLog("Error while loading Failure Form :- " + Environment.NewLine + ex.Message, ex.StackTrace, "ERROR");
				// Logs first, then rethrows so the failure still reaches the caller.
				throw ex;
			}
		}
	}
}
