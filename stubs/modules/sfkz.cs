// Stand-in for the exercise module sfkz, which the program loads from sfkz.dll: a plain window.
namespace sfkz { public class sfkz : System.Windows.Forms.Form { public sfkz() { Text = "sfkz"; } } }
