// Stand-in for the exercise module hjsw, which the program loads from hjsw.dll: a plain window.
namespace hjsw { public class hjsw : System.Windows.Forms.Form { public hjsw() { Text = "hjsw"; } } }
