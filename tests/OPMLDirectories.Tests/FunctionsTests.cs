/*
 * xUnit tests for the OPML save and load functions. One test saves a Document with a head, a
 * nested outline and feed attributes to a temp file, loads it back through LoadDocument's ref
 * argument and compares every value. Other tests expect null arguments, missing or non-OPML files
 * and unwritable paths to throw.
 */
using System;
using System.IO;
using GaltaLor.SyndicationFormats.OPMLDirectories;
using Xunit;

public class FunctionsTests
{
	[Fact]
	public void SaveThenLoadKeepsHeadNestedOutlinesAndAttributes()
	{
		var doc = new Document();
		doc.Head.Title = "My feeds";
		doc.Head.OwnerName = "Reader";
		var group = new Outline { Title = "News" };
		group.Outlines.Add(new Outline { Type = "rss", Title = "Local", Description = "A feed", XMLURL = "http://127.0.0.1/feed.xml", HTMLURL = "http://127.0.0.1/" });
		doc.Body.Outlines.Add(group);
		// GetTempFileName creates an empty file, and the finally block deletes it even when an
		// assertion fails.
		string file = Path.GetTempFileName();
		try
		{
			Functions.SaveDocument(file, doc);
			// Checking the raw text confirms that the saved root element carries version 1.0
			// before the file is parsed.
			Assert.Contains("<opml version=\"1.0\">", File.ReadAllText(file));
			Document loaded = null;
			// LoadDocument returns its result through the ref argument, so loaded starts as null.
			Functions.LoadDocument(file, ref loaded);
			Assert.Equal("1.0", loaded.Version);
			Assert.Equal("My feeds", loaded.Head.Title);
			Assert.Equal("Reader", loaded.Head.OwnerName);
			Assert.Equal("News", loaded.Body.Outlines[0].Title);
			Outline feed = loaded.Body.Outlines[0].Outlines[0];
			// Comparing the two arrays checks all five attributes in a fixed order with one
			// assertion.
			Assert.Equal(new[] { "rss", "Local", "A feed", "http://127.0.0.1/feed.xml", "http://127.0.0.1/" },
				new[] { feed.Type, feed.Title, feed.Description, feed.XMLURL, feed.HTMLURL });
		}
		finally { File.Delete(file); }
	}

	[Fact]
	public void NullArgumentsAreRefused()
	{
		Document doc = null;
		Assert.Throws<ArgumentNullException>(() => Functions.SaveDocument(null, new Document()));
		Assert.Throws<ArgumentNullException>(() => Functions.SaveDocument("x.opml", null));
		Assert.Throws<ArgumentNullException>(() => Functions.LoadDocument(null, ref doc));
		Assert.Throws<ArgumentNullException>(() => Functions.WebSend(null, new Document()));
	}

	[Fact]
	public void UnreadableFilesFail()
	{
		Document doc = null;
		string missing = Path.Combine(Path.GetTempPath(), Guid.NewGuid() + ".opml");
		Assert.ThrowsAny<Exception>(() => Functions.LoadDocument(missing, ref doc));
		string notOpml = Path.GetTempFileName();
		File.WriteAllText(notOpml, "<html><body>not opml</body></html>");
		try { Assert.ThrowsAny<Exception>(() => Functions.LoadDocument(notOpml, ref doc)); }
		finally { File.Delete(notOpml); }
		// doc is still null after both failed loads, so a failed load leaves the ref argument
		// unassigned.
		Assert.Null(doc);
		// The missing file name is used as a directory here, so the parent folders of the target
		// path don't exist and saving is expected to throw IOException.
		Assert.Throws<IOException>(() => Functions.SaveDocument(Path.Combine(missing, "sub", "x.opml"), new Document()));
	}
}
