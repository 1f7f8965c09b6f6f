// Stand-in for the exercise module ciylsd, which the program loads from ciylsd.dll: a plain window.
namespace ciylsd { public class ciylsd : System.Windows.Forms.Form { public ciylsd() { Text = "ciylsd"; } } }
