using System.Xml;
using System.Xml.Serialization;
using System.IO;

namespace Telvilor.Internal.RCConfiguration {
	/// <summary>
    /// PUBLIC: Class wrapper for RC's XML configuration
	/// </summary>
    public class RCXmlConfiguration {

		/// <summary>
        /// PUBLIC: Load XML configuration from a file
		/// </summary>
        /// <param name="fileName"></param>
        /// <returns>if the returned value is null, then function failed for some reason</returns>
		public static DeviceXml Load(string fileName) {
			// Any failure to read or deserialize returns null instead of throwing; callers must
			// check.
			XmlSerializer deserializer = new XmlSerializer(typeof(DeviceXml));
			StreamReader textReader = null;
            DeviceXml controls = null;

			if(fileName == null || fileName == "" || File.Exists(fileName) == false) {
				return null;
			}

			try {
				textReader = new StreamReader(fileName);
				XmlReaderSettings settings = new XmlReaderSettings();
				// DTDs are refused and no external resolver is used, so the file cannot pull in
				// external entities.
				settings.DtdProcessing = DtdProcessing.Prohibit;
				settings.XmlResolver = null;
				controls = (DeviceXml)deserializer.Deserialize(XmlReader.Create(textReader, settings));
			} catch {
				controls = null;
			} finally {
				if(textReader != null) {
					textReader.Close();
				}
			}

            return controls;
		}

		/// <summary>
        /// PUBLIC: Save XML configuration to a file
		/// </summary>
		/// <param name="fileName"></param>
        /// <param name="controls"></param>
		public static bool Save(string fileName, DeviceXml controls) {
            XmlSerializer serializer = new XmlSerializer(typeof(DeviceXml));
			StreamWriter writer = null;

            bool res = true;
			try {
				// Overwrites an existing file; returns false on any error instead of throwing.
				writer = new StreamWriter(fileName);
                serializer.Serialize(writer, controls);
				writer.Flush();
			} catch {
                res = false;
            }
            finally {
				if(writer != null) {
					writer.Close();
				}
			}
            
            return res;
		}
	}
}
