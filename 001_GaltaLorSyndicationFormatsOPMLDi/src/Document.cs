using System;
using System.Xml.Serialization;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	/// <summary>
	/// The document is the top level of every OPML Directories document.
	/// </summary>
	[XmlTypeAttribute("opml")]
	public class Document
	{
		/// <summary>
		/// Get or set the Document version. Defaults to 1.0.
		/// </summary>
		[XmlAttributeAttribute("version")]
		public String Version = "1.0";
		/// <summary>
		/// Header element for the document. Everything inside requires bacjkgorund knowledge to be used in a meaningful way and is not easy to explain.
		/// </summary>
		[XmlElementAttribute("head")]
		public Head Head = new Head();
		/// <summary>
		/// The body element of the document. Contains the list of Outline elements.
		/// </summary>
		[XmlElementAttribute("body")]
		public Body Body = new Body();
	}
}
