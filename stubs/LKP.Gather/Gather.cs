// Stand-in for the outside library LKP.Gather, which no registry serves: only the members that
// _Default calls. Collect.Run fetches the list page that the site names, follows its article
// links, saves each article under SavePath and reports each step and each article.
using System;
using System.Data;
using System.IO;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml;

namespace LKP.Gather
{
    public class Site
    {
        public string ListUrl;
        public string LinkPattern;
        public string TitlePattern;

        public void LoadFromXml(string path)
        {
            XmlDocument doc = new XmlDocument();
            doc.Load(path);
            ListUrl = doc.SelectSingleNode("/Site/ListUrl").InnerText;
            LinkPattern = doc.SelectSingleNode("/Site/LinkPattern").InnerText;
            TitlePattern = doc.SelectSingleNode("/Site/TitlePattern").InnerText;
        }
    }

    public class LogEventArgs : EventArgs
    {
        public readonly string Log;

        public LogEventArgs(string log)
        {
            Log = log;
        }
    }

    public class ArtInfoEventArgs : EventArgs
    {
        public readonly DataRow Info;

        public ArtInfoEventArgs(DataRow info)
        {
            Info = info;
        }
    }

    public class Collect
    {
        private readonly Site site;
        public string SavePath;
        public event EventHandler<LogEventArgs> ShowLogEnvent;
        public event EventHandler<ArtInfoEventArgs> ShowArtInfoEvent;

        public Collect(Site site)
        {
            this.site = site;
        }

        public void Run()
        {
            Directory.CreateDirectory(SavePath);
            DataTable articles = new DataTable();
            articles.Columns.Add("ID", typeof(int));
            articles.Columns.Add("Title");
            WebClient web = new WebClient();
            web.Encoding = Encoding.UTF8;
            Uri list = new Uri(site.ListUrl);
            Log("开始采集：" + list);
            foreach (Match link in Regex.Matches(web.DownloadString(list), site.LinkPattern))
            {
                Uri url = new Uri(list, link.Groups[1].Value);
                Log("采集：" + url);
                string html = web.DownloadString(url);
                string title = WebUtility.HtmlDecode(Regex.Match(html, site.TitlePattern).Groups[1].Value);
                DataRow row = articles.Rows.Add(articles.Rows.Count + 1, title);
                File.WriteAllText(Path.Combine(SavePath, row["ID"] + ".htm"), html);
                if (ShowArtInfoEvent != null) ShowArtInfoEvent(this, new ArtInfoEventArgs(row));
            }
            Log("采集完成：" + articles.Rows.Count);
        }

        private void Log(string message)
        {
            if (ShowLogEnvent != null) ShowLogEnvent(this, new LogEventArgs(message));
        }
    }
}
