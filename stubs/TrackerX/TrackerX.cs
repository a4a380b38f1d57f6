// Stands in for TrackerX, the recorder that the ERATRAC practical starts beside the task (host program).
// It keeps the candidate's steps in the JSON file named on its command line, as an array of
// {"Description": "..."}, from its start until it is ended. A step is what the candidate types into its
// window and confirms with Enter. The path comes in Windows form; its backslashes are folder separators.
using System;
using System.Collections.Generic;
using System.IO;
using System.Web.Script.Serialization;
using System.Windows.Forms;

namespace TrackerX
{
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            string file = args[0].Replace('\\', Path.DirectorySeparatorChar);
            Directory.CreateDirectory(Path.GetDirectoryName(file));
            var steps = new List<Dictionary<string, string>>();
            File.WriteAllText(file, "[]");
            var step = new TextBox { Dock = DockStyle.Fill };
            step.KeyDown += (sender, e) =>
            {
                if (e.KeyCode == Keys.Enter && step.Text != "")
                {
                    steps.Add(new Dictionary<string, string> { { "Description", step.Text } });
                    File.WriteAllText(file, new JavaScriptSerializer().Serialize(steps));
                    step.Clear();
                }
            };
            var window = new Form { Text = "TrackerX", ClientSize = new System.Drawing.Size(300, 24), TopMost = true };
            window.Controls.Add(step);
            Application.Run(window);
        }
    }
}
