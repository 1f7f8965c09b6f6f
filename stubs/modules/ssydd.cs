// Stand-in for the exercise module ssydd, which the program loads from ssydd.dll: a plain window.
namespace ssydd { public class ssydd : System.Windows.Forms.Form { public ssydd() { Text = "ssydd"; } } }
