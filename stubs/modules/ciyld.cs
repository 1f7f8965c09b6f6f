// Stand-in for the exercise module ciyld, which the program loads from ciyld.dll: a plain window.
namespace ciyld { public class ciyld : System.Windows.Forms.Form { public ciyld() { Text = "ciyld"; } } }
