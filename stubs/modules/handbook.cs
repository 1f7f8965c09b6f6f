// Stand-in for handbook.exe, the handbook that the program starts: a plain window. The same
// assembly, copied as X.dll, holds the stand-in modules, the downloader and the start module.
using System.Windows.Forms;

namespace handbook
{
    public class handbook : Form
    {
        public handbook() { Text = "handbook"; }

        [System.STAThread]
        static void Main() { Application.Run(new handbook()); }
    }
}
