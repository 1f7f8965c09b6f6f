// Stand-in for the exercise module tpwz, which the program loads from tpwz.dll: a plain window.
namespace tpwz { public class tpwz : System.Windows.Forms.Form { public tpwz() { Text = "tpwz"; } } }
