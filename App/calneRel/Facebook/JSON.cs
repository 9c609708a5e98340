/*
 * Converts between JSON text and XML using the JSON reader and writer from
 * System.Runtime.Serialization.Json. ConvertToXML encodes the string as UTF-8 and loads the
 * reader's XML view into an XmlDocument. ConvertToJSON parses XML text and writes it back out as
 * JSON.
 */
using System.IO;
using System.Runtime.Serialization.Json;
using System.Text;
using System.Xml;

namespace calneRel.Facebook
{
	public class JSON
	{
		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static XmlDocument ConvertToXML(string jsonData)
		{
			byte[] bytes = Encoding.UTF8.GetBytes(jsonData);
			XmlDictionaryReaderQuotas xmlDictionaryReaderQuotas = new XmlDictionaryReaderQuotas();
			XmlDictionaryReader reader = JsonReaderWriterFactory.CreateJsonReader(bytes, xmlDictionaryReaderQuotas);
			XmlDocument xmlDocument = new XmlDocument();
			xmlDocument.Load(reader);
			return xmlDocument;
		}

		[System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)]
		public static string ConvertToJSON(string xml)
		{
			using (MemoryStream memoryStream = new MemoryStream())
			{
				XmlDictionaryWriter writer = JsonReaderWriterFactory.CreateJsonWriter(memoryStream);
				XmlDocument xmlDocument = new XmlDocument();
				// With a null resolver, parsing does not fetch external DTDs or entities.
				xmlDocument.XmlResolver = null;
				xmlDocument.LoadXml(xml);
				xmlDocument.Save(writer);
				writer.Flush();
				// Rewinds the stream so the reader returns everything just written.
				memoryStream.Position = (long)0;
				string result;
				using (StreamReader streamReader = new StreamReader(memoryStream))
				{
					result = streamReader.ReadToEnd();
				}
				return result;
			}
		}
	}
}
