/*
 * Streams a scraping job's progress to the browser within one request. Page_Load first sends a
 * static progress page, then runs a Collect job built from an XML site definition. Each log or
 * article event writes a script call to that page's showLog or showInfo functions, and each write
 * is flushed so updates show while the request is still running.
 */
using System;
using System.Data;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.HtmlControls;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using LKP.Gather;
using System.IO;
using System.Text;
using System.Threading;

namespace ProgressBar
{
    public partial class _Default : System.Web.UI.Page
    {
        private void ShowInfo(object sender, ArtInfoEventArgs e)
        {
            DataRow row = e.Info;
            // JavaScript-string encoding keeps quotes in an ID or title from closing the script
            // literal early.
            Response.Write(String.Format("<script>showInfo('成功采集：{0}、{1}');</script>",
                HttpUtility.JavaScriptStringEncode(Convert.ToString(row["ID"])),
                HttpUtility.JavaScriptStringEncode(Convert.ToString(row["Title"]))));
            Response.Flush();
        }

        /// <summary>
        /// 把日志信息返回前台
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void ShowLog(object sender, LogEventArgs e)
        {
            Response.Write(String.Format("<script>showLog('{0}');</script>", HttpUtility.JavaScriptStringEncode(Convert.ToString(e.Log))));
            Response.Flush();
        }

        protected void Page_Load(object sender, EventArgs e)
        {
            string html = Path.Combine(Server.MapPath("."), "GatherProgress.htm");
            // The template is decoded as gb2312, so a file saved in another encoding would display
            // garbled.
            StreamReader sr = new StreamReader(html, Encoding.GetEncoding("gb2312"));
            string read = sr.ReadToEnd();
            sr.Close();
            Response.Write(read);
            Response.Flush();
            Thread.Sleep(200);

            Site site = new Site();
            site.LoadFromXml(Server.MapPath("1.xml"));
            Collect c = new Collect(site);
            c.SavePath = Server.MapPath("UpFiles");
            // Handlers are attached before Run, which runs synchronously here, so no event is
            // raised before they exist.
            c.ShowLogEnvent += new EventHandler<LogEventArgs>(ShowLog);
            c.ShowArtInfoEvent += new EventHandler<ArtInfoEventArgs>(ShowInfo);
            c.Run();
        }
    }
}
