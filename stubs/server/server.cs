// Stand-in for the licence and update server, on 127.0.0.1 only, at the port given as the only
// argument (that of figures/url.txt). It serves its own update.txt and answers every /bp5/ request
// with a page whose body holds no "#", so no licence, login or upgrade check ever passes.
using System;
using System.IO;
using System.Net;
using System.Text;

class server
{
    static void Main(string[] args)
    {
        HttpListener listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + args[0] + "/");
        listener.Start();
        string update = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "update.txt");
        while (true)
        {
            HttpListenerContext context = listener.GetContext();
            string path = context.Request.Url.AbsolutePath;
            byte[] body = null;
            if (path == "/update.txt") body = File.ReadAllBytes(update);
            else if (path.StartsWith("/bp5/")) body = Encoding.UTF8.GetBytes("<html><body>false</body></html>");
            else context.Response.StatusCode = 404;
            if (body != null) context.Response.OutputStream.Write(body, 0, body.Length);
            context.Response.Close();
        }
    }
}
