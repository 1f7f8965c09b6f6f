// Stand-in for the exercise module ssyd, which the program loads from ssyd.dll: a plain window.
namespace ssyd { public class ssyd : System.Windows.Forms.Form { public ssyd() { Text = "ssyd"; } } }
