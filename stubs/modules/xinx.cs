// Stand-in for the exercise module xinx, which the program loads from xinx.dll: a plain window.
namespace xinx { public class xinx : System.Windows.Forms.Form { public xinx() { Text = "xinx"; } } }
