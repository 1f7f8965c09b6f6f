// Stand-in for the start module qidong, opened when a level check fails: it says the licence is
// not active and lets nothing through.
using System.Windows.Forms;

namespace qidong
{
    public class qidong : Form
    {
        public qidong()
        {
            Text = "qidong";
            Controls.Add(new Label { Text = "软件尚未激活", Dock = DockStyle.Fill });
        }
    }
}
