using System;
using System.Xml.Serialization;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	/// <summary>
	/// Describes a site that uses a particular Web service. Can contain multiple links
	/// contained in a OutlineCollection that is returned by calling Outlines.
	/// </summary>
	public class Outline
	{
		/// <summary>
		/// The most important attribute of the directory. Identifies the entry as a link with a string "link" should be present.
		/// </summary>
		[XmlAttributeAttribute("type")]
		public string Type;
		/// <summary>
		/// The most important attribute of the directory, typically this is the same purpose as a channel's title element in RSS or news pages.
		/// </summary>
		[XmlAttributeAttribute("title")]
		public string Title;
		/// <summary>
		/// The description of the link. Can be used for search results or as simply decoration.
		/// </summary>
		[XmlAttributeAttribute("description")]
		public string Description;
		/// <summary>
		/// The most important attribute, the path of the RSS feed that this link references. This is how you identify your RSS feed.
		/// </summary>
		[XmlAttributeAttribute("xmlUrl")]
		public string XMLURL;
		/// <summary>
		/// An alternate path to get more information about the RSS feed, this technically should be identical content to the RSS feed but with superfluous HTML formatting to help present information to users via a web browser.
		/// </summary>
		[XmlAttributeAttribute("htmlUrl")]
		public string HTMLURL;
		/// <summary>
		/// A child collection of Outlines referenced by the parent Outline. This identifies the parent Outline as a form rather than a simple link.
		/// </summary>
		[XmlElementAttribute("outline")]
		public OutlineCollection Outlines = new OutlineCollection();
	}
}
