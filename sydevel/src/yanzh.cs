/*
 * Checks a local registration against a remote server, and reads or writes integer settings in XML
 * files in the figures folder beside the executable. huoxinxi loads six text files into the public
 * string fields. Each yan* method calls it first, builds a URL from a server address, a path and
 * jiqima joined to mail, fetches the page and passes it to getimg. getimg returns the text between
 * body tags, which the callers split on '#', comparing field 1 with the trimmed xuliehao. Any
 * exception during a check is caught and reported as false or "false".
 */
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text;
using System.Net;
using System.Security.Cryptography;
using System.Windows.Forms;
using System.IO;
using System.Xml;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;


namespace sydevel
{
    public class yanzh
    {
        private bool Stupids;
        private bool Cat;
        public string jiqima;
        public string xuliehao;
        public string biaoshi;
        public string mail;
        public string qidong;
        public string fuwuqi;
        public yanzh()
        {
            this.Stupids = true;
            this.Cat = false;

        }
        /// <summary>
        /// Loads the file, takes the node matched by the XPath sjiedian, and returns the first
        /// child named jiedian converted to an integer, or 0 when none matches. The foreach casts
        /// every child to XmlElement, so a text or comment child met before the match throws. A
        /// missing node gives a null reference exception, and neither is caught here.
        /// </summary>
        public int duxmli(string xmlwj, string sjiedian, string jiedian)
        {
            int duxx = 0;
            XmlDocument document = new XmlDocument();
            document.Load(Application.StartupPath + "/figures/" + xmlwj);
            foreach (XmlElement xmlElement in document.SelectSingleNode(sjiedian).ChildNodes)
            {
                if (xmlElement.Name == jiedian)
                {
                    duxx = Conversions.ToInteger(xmlElement.InnerText);
                    break;
                }
            }
            return duxx;
        }
        /// <summary>
        /// Uses the same lookup as duxmli, but puts i into the matching element and saves the whole
        /// document back to the same path. With no match the file is rewritten unchanged.
        /// </summary>
        public void xiexmli(string xmlwj, string sjiedian, string jiedian, int i)
        {
            XmlDocument document = new XmlDocument();
            document.Load(Application.StartupPath + "/figures/" + xmlwj);

            foreach (XmlElement xmlElement in document.SelectSingleNode(sjiedian).ChildNodes)
            {
                if (xmlElement.Name == jiedian)
                {
                    xmlElement.InnerText = Conversions.ToString(i);
                    break;
                }
            }
            document.Save(Application.StartupPath + "/figures/" + xmlwj);

        }
        public void huoxinxi() {
            // Each file is read whole, so trailing newlines and spaces stay in the fields, which
            // is why the callers trim. A missing file throws and stops loading at that point, and
            // the later fields keep their old values.
            String startilujing = System.Windows.Forms.Application.StartupPath + "/figures/yonghu.txt";
            StreamReader streamRead = new StreamReader(startilujing, Encoding.Default);
            string y = streamRead.ReadToEnd();
            streamRead.Close();
            jiqima = y;
            String yonghuxulujing = System.Windows.Forms.Application.StartupPath + "/figures/xulh.txt";
            StreamReader streamRead1 = new StreamReader(yonghuxulujing, Encoding.Default);
            string y1 = streamRead1.ReadToEnd();
            streamRead1.Close();
            xuliehao = y1;
            String biaoshilujing = System.Windows.Forms.Application.StartupPath + "/figures/reg.txt";
            StreamReader streamRead2 = new StreamReader(biaoshilujing, Encoding.Default);
            string y2 = streamRead2.ReadToEnd();
            streamRead2.Close();
            biaoshi = y2;
            String emaillujing = System.Windows.Forms.Application.StartupPath + "/figures/mail.txt";
            StreamReader streamRead3 = new StreamReader(emaillujing, Encoding.Default);
            string y3 = streamRead3.ReadToEnd();
            streamRead3.Close();
            mail = y3;
            String qidonglujing = System.Windows.Forms.Application.StartupPath + "/figures/qidong.txt";
            StreamReader streamRead4 = new StreamReader(qidonglujing, Encoding.Default);
            string y4 = streamRead4.ReadToEnd();
            streamRead4.Close();
            qidong = y4;
            String fuwuqilujing = System.Windows.Forms.Application.StartupPath + "/figures/fuwuqi.txt";
            StreamReader streamRead5 = new StreamReader(fuwuqilujing, Encoding.Default);
            string y5 = streamRead5.ReadToEnd();
            streamRead5.Close();
            fuwuqi = y5;
        }
        /// <summary>
        /// Appends a fixed suffix to the input, hashes its UTF-8 bytes with MD5 and returns the
        /// 16-byte digest as Base64, which is always 24 characters ending in two '=' signs.
        /// </summary>
        private string HashTextMD5(string strToHash)
        {
            MD5CryptoServiceProvider md5Hasher = new MD5CryptoServiceProvider();
            md5Hasher = new MD5CryptoServiceProvider();
            byte[] Text1 = System.Text.Encoding.UTF8.GetBytes(strToHash + "HASH_SALT_PLACEHOLDER");
            byte[] Text = md5Hasher.ComputeHash(Text1);
            md5Hasher.Clear();
            string Base64string = Convert.ToBase64String(Text);
            return Base64string;
        }
        /// <summary>
        /// Passes only if the response contains the trimmed jiqima plus mail, mail contains '@',
        /// and the second '#'-separated field of the body text equals the trimmed xuliehao. wenj is
        /// used as given, with no ".php" added. For a body of "x#ABC" and xuliehao "ABC\r\n", it
        /// returns true.
        /// </summary>
        public bool yan(string wenj)
        {
            bool pd;

            try
            {
                huoxinxi();
                // The query value is jiqima and mail joined with no separator. Trim only strips
                // the ends of the whole URL, so whitespace inside it, such as a newline at the end
                // of jiqima, stays.
                string url = fuwuqi + "/bp5/" + wenj + "?xinxi=" + jiqima+ mail;
                WebRequest Request = WebRequest.Create(Strings.Trim(url));
                WebResponse Response = Request.GetResponse();
                StreamReader ResponseStream = new StreamReader(Response.GetResponseStream(), System.Text.Encoding.Default);
                string Content = ResponseStream.ReadToEnd();
                ResponseStream.Close();
                string xinye = this.getimg(Content);
                // Newlines are not removed here, so a body ending in a newline makes field 1
                // differ from the trimmed serial. A body with no '#' makes ssss[1] throw, and the
                // catch turns that into false. The single & evaluates both conditions.
                string[] ssss = xinye.Split('#');
                

                if (Content.Contains(Strings.Trim(jiqima + mail)) & mail.Contains("@")) 
                {
                    if (Strings.Trim(xuliehao) == ssss[1])
                    {
                        pd = true;
                    }
                    else
                    {
                        pd = false;
                    }
                }
                else
                {
                    pd= false;
                }

            }
            catch (Exception ex)
            {
                pd= false;
            }
            return pd;
        }
        /// <summary>
        /// Works like yans, but takes the server from fuwuqi.txt and adds a path segment from
        /// qidong.txt. On a serial match it returns field 0 of the body text, otherwise the string
        /// "false". Newlines are removed before splitting, so a body of "data\r\n#ABC\r\n" gives
        /// the fields "data" and "ABC".
        /// </summary>
        public string yan1(string urld)
        {
            string pd;
            try
            {
                huoxinxi();
                string url = fuwuqi + "/bp5/" + qidong + "/" + urld + ".php?xinxi=" + jiqima+ mail;
                WebRequest Request = WebRequest.Create(Strings.Trim(url));
                WebResponse Response = Request.GetResponse();
                StreamReader ResponseStream = new StreamReader(Response.GetResponseStream(), System.Text.Encoding.Default);
                string Content = ResponseStream.ReadToEnd();
                ResponseStream.Close();
                string xinye = this.getimg(Content).Replace(Environment.NewLine,"");
                string[] ssss = xinye.Split('#');
                if (Strings.Trim(xuliehao) == ssss[1])
                {
                    pd =ssss[0];
                }
                else
                {
                    pd = "false";
                }
            }
            catch (Exception ex)
            {
                pd = "false";
            }
            return pd;
        }
         /// <summary>
         /// Same as yan1 without the qidong segment: the URL is fuwuqi, then /bp5/, urld,
         /// .php?xinxi= and finally jiqima and mail.
         /// </summary>
         public string yan3(string urld)
        {
            string pd;
            try
            {

                huoxinxi();
                string url = fuwuqi + "/bp5/" + urld + ".php?xinxi=" + jiqima+ mail;
                WebRequest Request = WebRequest.Create(Strings.Trim(url));
                WebResponse Response = Request.GetResponse();
                StreamReader ResponseStream = new StreamReader(Response.GetResponseStream(), System.Text.Encoding.Default);
                string Content = ResponseStream.ReadToEnd();
                
                ResponseStream.Close();
                string xinye = this.getimg(Content).Replace(Environment.NewLine,"");
                string[] ssss = xinye.Split('#');
                if (Strings.Trim(xuliehao) == ssss[1])
                {
                    pd =ssss[0];
                }
                else
                {
                    pd = "false";
                }
            }
            catch (Exception ex)
            {
                pd = "false";
            }
            return pd;
        }
        /// <summary>
        /// Uses the server address passed in fwq instead of fuwuqi. huoxinxi still runs first,
        /// because jiqima, mail and xuliehao come from it.
        /// </summary>
        public string yans(string fwq, string urld)
        {
            string pd;
            try
            {
                huoxinxi();
                string url = fwq + "/bp5/" + urld + ".php?xinxi=" + jiqima + mail;
                WebRequest Request = WebRequest.Create(Strings.Trim(url));
                WebResponse Response = Request.GetResponse();
                StreamReader ResponseStream = new StreamReader(Response.GetResponseStream(), System.Text.Encoding.Default);
                string Content = ResponseStream.ReadToEnd();
                ResponseStream.Close();
                string xinye = this.getimg(Content).Replace(Environment.NewLine, "");
                string[] ssss = xinye.Split('#');
                if (Strings.Trim(xuliehao) == ssss[1])
                {
                    pd = ssss[0];
                }
                else
                {
                    pd = "false";
                }
            }
            catch (Exception)
            {
                pd = "false";
            }
            return pd;
        }
        /// <summary>
        /// Returns the text between each "&lt;body&gt;" and the next "&lt;/body&gt;", joined in
        /// order, or "" when either tag is missing. After a match it removes the input up to two
        /// characters past the start of "&lt;/body&gt;" and recurses on the rest. For
        /// "&lt;body&gt;a&lt;/body&gt;&lt;body&gt;b&lt;/body&gt;", the first pass yields "a", the
        /// rest begins "body&gt;&lt;body&gt;b", the second pass yields "b", and the result is "ab".
        /// </summary>
        public string getimg(string str)
        {
            int kst;
            string ket;
            int ksr;
            string kso;
            string ksk = "";
            kso = "<body>";
            ket = "</body>";
            ksr = str.IndexOf(kso);
            kst = str.IndexOf(ket);
            if (ksr != -1 && kst != -1)
            {
                int ks = kst - ksr - kso.Length;
                string ksi = str.Substring(ksr + kso.Length, ks);
                ksk = ksk + ksi;
                str = str.Remove(0, kst + 2);
                string szt = getimg(str);
                ksk = ksk + szt;
            }
            else
            {
                return "";
            }
            return ksk;
        }
    }
}
