// Stand-in for the downloader xiazaid: lists the names asked for in figures/xiaz.txt (joined by
// "$") and fetches nothing.
using System.IO;
using System.Windows.Forms;

namespace xiazaid
{
    public class xiazaid : Form
    {
        public ListBox names = new ListBox { Dock = DockStyle.Fill };

        public xiazaid()
        {
            Text = "xiazaid";
            names.Items.AddRange(File.ReadAllText(Application.StartupPath + "/figures/xiaz.txt").Split('$'));
            Controls.Add(names);
        }
    }
}
