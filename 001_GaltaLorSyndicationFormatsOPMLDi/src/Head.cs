using System.Xml.Serialization;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	/// <summary>
	/// Head is the metainformation about the OPML Directory. As always - target the lowest common denominator when serializing new OPML directories.
	/// Use simple strings rather than try to parse dates and use formatting beyond "07/04/2005 13:12:11 PM" when serializing.
	/// </summary>
	public class Head
	{
		/// <summary>
		/// The title element of the OPMLDirectory. Typically this entry has the same purpose as a channel's title element in RSS or news pages.
		/// </summary>
		[XmlElementAttribute("title")]
		public string Title;
		/// <summary>
		/// The date the directory was created.
		/// </summary>
		[XmlElementAttribute("dateCreated")]
		public string DateCreated;
		/// <summary>
		/// The date the directory was last modified.
		/// </summary>
		[XmlElementAttribute("dateModified")]
		public string DateModified;
		/// <summary>
		/// The name of the owner of the OPML Directory.
		/// </summary>
		[XmlElementAttribute("ownerName")]
		public string OwnerName;
		/// <summary>
		/// Email of the owner to recieve feedback on the directory.
		/// </summary>
		[XmlElementAttribute("ownerEmail")]
		public string OwnerEmail;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls how first level Outline links are expanded.
		/// </summary>
		[XmlElementAttribute("expansionState")]
		public string ExpansionState;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls veritical scrolling.
		/// </summary>
		[XmlElementAttribute("vertScrollState")]
		public string VertScrollState;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls window placement.
		/// </summary>
		[XmlElementAttribute("windowTop")]
		public string WindowTop;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls window placement.
		/// </summary>
		[XmlElementAttribute("windowLeft")]
		public string WindowLeft;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls window placement.
		/// </summary>
		[XmlElementAttribute("windowBottom")]
		public string WindowBottom;
		/// <summary>
		/// Special attribute that is not apart of the OPML Directory specification but is in the OPML specification that controls window placement.
		/// </summary>
		[XmlElementAttribute("windowRight")]
		public string WindowRight;
	}
}
