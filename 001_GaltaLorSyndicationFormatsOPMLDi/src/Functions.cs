using System;
using System.IO;
using System.Xml;
using System.Web;
using System.Xml.Serialization;

namespace GaltaLor.SyndicationFormats.OPMLDirectories
{
	/// <summary>
	/// Contains static functions for working with the OPMLDirectories class.
	/// </summary>
	public class Functions
	{
		/// <summary>
		/// A XmlSerializer class to work with the OPMLDirectories class.
		/// </summary>
		private static XmlSerializer serializer = null;
		/// <summary>
		/// A set of namespaces used when serializing.
		/// </summary>
		private static XmlSerializerNamespaces namespaces = null;

		/// <summary>
		/// Build the base serializer and namespaces.
		/// </summary>
		private static void InitializeSerializer()
		{
			// The serializer is built once and kept, since building one for a type is costly;
			// later calls reuse it.
			if (serializer == null)
				serializer = new XmlSerializer(typeof(Document));
			if (namespaces == null)
			{
				namespaces = new XmlSerializerNamespaces();
				// Mapping the empty prefix to the empty namespace stops the serializer from adding
				// the default xsi and xsd namespace declarations to the opml root.
				namespaces.Add("", "");
			}
		}

		/// <summary>
		/// Save the OPML Directory to a file.
		/// </summary>
		/// <param name="FileName">File path to save to.</param>
		/// <param name="SaveFrom">Document to save from.</param>
		public static void SaveDocument(string FileName, Document SaveFrom)
		{
			if (FileName == null)
				throw new ArgumentNullException("FileName is null.");
			if (SaveFrom == null)
				throw new ArgumentNullException("SaveFrom is null.");

			InitializeSerializer();

			FileStream fs;
			try
			{
				// FileMode.Create overwrites an existing file, so a failed serialize can leave it
				// truncated or half written.
				fs = new FileStream(FileName, FileMode.Create);
			}
			catch (Exception e)
			{
				throw new IOException("Unable to access FileName.", e);
			}

			try
			{
				serializer.Serialize(fs, SaveFrom, namespaces);
			}
			catch (Exception e)
			{
				throw new Exception("Serializer failed to serialize the data from the object.", e);
			}
			finally
			{
				// The stream is closed even when serializing fails, so the file handle is not left
				// open.
				fs.Close();
			}
		}

		/// <summary>
		/// Send the directory to the client browser.
		/// </summary>
		/// <param name="Response">The Response object from the current page.</param>
		/// <param name="SendFrom">The Document to seend from.</param>
		public static void WebSend(HttpResponse Response, Document SendFrom)
		{
			if (Response == null)
				throw new ArgumentNullException("Response is null.");
			if (SendFrom == null)
				throw new ArgumentNullException("SendFrom is null.");

			InitializeSerializer();

			// The content type is set before any XML is written to the output stream.
			Response.ContentType = "text/xml";

			try
			{
				serializer.Serialize(Response.OutputStream, SendFrom, namespaces);
			}
			catch (Exception e)
			{
				throw new Exception("Serializer failed to serialize the data from the object.", e);
			}
		}

		/// <summary>
		/// Load the OPML file and return a Document object from the parsed file.
		/// </summary>
		/// <param name="FileName">The path to the file to load.</param>
		/// <param name="LoadInto">The document to load data into.</param>
		public static void LoadDocument(string FileName, ref Document LoadInto)
		{
			if (FileName == null)
				throw new ArgumentNullException("FileName is null.");

			InitializeSerializer();

			XmlTextReader stream;
			try
			{
				stream = new XmlTextReader(FileName);
				// With no resolver, a DTD or external entity named in the file is not fetched
				// while loading.
				stream.XmlResolver = null;
			}
			catch (Exception e)
			{
				throw new IOException("Unable to open file from path.", e);
			}

			try
			{
				// LoadInto is replaced by a new Document, not filled in, so any object passed in
				// is discarded.
				LoadInto = (Document)serializer.Deserialize(stream);
			}
			catch (Exception e)
			{
				throw new Exception("Serializer failed to deserialize the data from the file.", e);
			}
			finally
			{
				// The reader is closed whether deserializing succeeds or throws.
				stream.Close();
			}
		}
	}
}
