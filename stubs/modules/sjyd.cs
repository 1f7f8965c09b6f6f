// Stand-in for the exercise module sjyd, which the program loads from sjyd.dll: a plain window.
namespace sjyd { public class sjyd : System.Windows.Forms.Form { public sjyd() { Text = "sjyd"; } } }
