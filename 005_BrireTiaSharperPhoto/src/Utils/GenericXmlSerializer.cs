using System.IO;
using System.Runtime.Serialization;
using System.Xml;

namespace BrireTia.SharperPhoto.Utils
{
    /// <summary>
    /// Turns objects into XML text and back. The data contract serializer is used because it also
    /// handles [Serializable] types whose members, such as an Icon, have no parameterless constructor.
    /// </summary>
    static class GenericXmlSerializer
    {
        public static string Serialize<T>(T value)
        {
            using (var writer = new StringWriter())
            {
                using (var xml = XmlWriter.Create(writer))
                {
                    new DataContractSerializer(typeof(T)).WriteObject(xml, value);
                }

                return writer.ToString();
            }
        }

        public static T Deserialize<T>(string xml)
        {
            using (var reader = XmlReader.Create(new StringReader(xml)))
            {
                return (T)new DataContractSerializer(typeof(T)).ReadObject(reader);
            }
        }
    }
}
