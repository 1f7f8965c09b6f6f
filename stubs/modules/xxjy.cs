// Stand-in for the exercise module xxjy, which the program loads from xxjy.dll: a plain window.
namespace xxjy { public class xxjy : System.Windows.Forms.Form { public xxjy() { Text = "xxjy"; } } }
