// Stand-in for the exercise module yinqied, which the program loads from yinqied.dll: a plain window.
namespace yinqied { public class yinqied : System.Windows.Forms.Form { public yinqied() { Text = "yinqied"; } } }
