using System.Xml.Serialization;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	/// <summary>
	/// The body of the document is expected to contain many Outline entries.
	/// </summary>
	public class Body
	{
		/// <summary>
		/// Collection of links with setup by XmlElementAttribute for the serializer.
		/// </summary>
		[XmlElement("outline")]
		public OutlineCollection Outlines = new OutlineCollection();
	}
}
