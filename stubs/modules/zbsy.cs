// Stand-in for the exercise module zbsy, which the program loads from zbsy.dll: a plain window.
namespace zbsy { public class zbsy : System.Windows.Forms.Form { public zbsy() { Text = "zbsy"; } } }
