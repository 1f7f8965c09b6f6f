// Stand-in for the exercise module ydjc, which the program loads from ydjc.dll: a plain window.
namespace ydjc { public class ydjc : System.Windows.Forms.Form { public ydjc() { Text = "ydjc"; } } }
