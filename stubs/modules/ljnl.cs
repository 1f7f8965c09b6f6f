// Stand-in for the exercise module ljnl, which the program loads from ljnl.dll: a plain window.
namespace ljnl { public class ljnl : System.Windows.Forms.Form { public ljnl() { Text = "ljnl"; } } }
