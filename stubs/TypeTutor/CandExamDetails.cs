// Stand-in for the typing-test application (TypeTutor). A plain form: the candidate types the
// passage and presses Finish; the marks are the number of words typed as in the passage. The marks
// are handed back by calling the method that the "AppInfo" entry names ("assembly|type|method|key"),
// as the practical test does.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;

namespace TypeTutor
{
    public class CandExamDetails : Form
    {
        public const string Passage = "The quick brown fox jumps over the lazy dog";

        private readonly Dictionary<string, object> list;
        public readonly TextBox txtTyped = new TextBox { Multiline = true, Dock = DockStyle.Fill };
        public readonly Button btnFinish = new Button { Text = "Finish", Dock = DockStyle.Bottom };

        public CandExamDetails(Dictionary<string, object> list)
        {
            this.list = list;
            Text = "Typing Test";
            Controls.Add(txtTyped);
            Controls.Add(new Label { Text = Passage, Dock = DockStyle.Top });
            Controls.Add(btnFinish);
            btnFinish.Click += (s, e) => Finish();
        }

        public int Marks()
        {
            var typed = txtTyped.Text.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
            return Passage.Split(' ').Where((word, i) => i < typed.Length && typed[i] == word).Count();
        }

        public void Finish()
        {
            var info = list["AppInfo"].ToString().Split('|');
            var type = AppDomain.CurrentDomain.GetAssemblies().First(a => a.GetName().Name == info[0]).GetType(info[1]);
            type.GetMethod(info[2]).Invoke(null, new object[] { list["openingfrm"], this, info[3], Marks(), true, null, 0L, false });
        }
    }
}
