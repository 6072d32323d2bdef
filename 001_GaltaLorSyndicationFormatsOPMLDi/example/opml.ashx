<%@ WebHandler Language="C#" Class="OpmlHandler" %>
// The library's example: an ASP.NET handler that answers every request with an OPML directory.
using System.Web;
using GaltaLor.SyndicationFormats.OPMLDirectories;

public class OpmlHandler : IHttpHandler
{
	public bool IsReusable { get { return true; } }

	public void ProcessRequest(HttpContext context)
	{
		Document doc = new Document();
		doc.Head.Title = "Example directory";
		Outline news = new Outline();
		news.Title = "News";
		Outline feed = new Outline();
		feed.Type = "rss";
		feed.Title = "Local feed";
		feed.XMLURL = "http://127.0.0.1:8080/feed.xml";
		news.Outlines.Add(feed);
		doc.Body.Outlines.Add(news);
		Functions.WebSend(context.Response, doc);
	}
}
