/*
 * Converts objects to and from JSON with DataContractJsonSerializer, which takes its contract from
 * the object's runtime type when writing and from T when reading. Writing goes through a UTF-8
 * JSON writer that indents with tabs. The file-path writer wraps the stream writer, and the string
 * writer repeats the same steps over a memory stream. The file and string readers both pass their
 * bytes to the same stream reader.
 */
namespace ParametricDataDotNetStandard.Generic
{
    using System;
    using System.IO;
    using System.Runtime.Serialization.Json;
    using System.Text;
    using System.Xml;

    public static class FileIO
    {
        public static void WriteObjectAsJsonToStream(object obj, Stream stream, bool indent = true)
        {
            // A null object produces no output at all, not a JSON null.
            if (obj == null)
                return;

            DataContractJsonSerializer serializer = new DataContractJsonSerializer(obj.GetType());
            // The third argument makes the writer own the stream, so disposing the writer at the
            // end of this block also closes the caller's stream, which can't be used afterwards.
            using (XmlDictionaryWriter writer = JsonReaderWriterFactory.CreateJsonWriter(stream, Encoding.UTF8, true, indent, "\t"))
            {
                try
                {
                    serializer.WriteObject(writer, obj);
                }
                catch (Exception)
                {
                    throw;
                }
                writer.Flush();
            }
        }
        public static void WriteObjectAsJsonToFilePath(object obj, String path, bool indent = true)
        {
            // Returning before the FileStream is opened leaves any existing file at the path
            // untouched.
            if (obj == null)
                return;

            // FileMode.Create makes a new file or truncates an existing one, so no older, longer
            // content trails the new JSON.
            using (FileStream fs = new FileStream(path, FileMode.Create))
            {
                WriteObjectAsJsonToStream(obj, fs, indent);
            }
        }

        public static String WriteObjectAsJsonToString(object obj, bool indent = true)
        {
            if (obj == null)
                return null;

            DataContractJsonSerializer serializer = new DataContractJsonSerializer(obj.GetType());
            using (MemoryStream ms = new MemoryStream())
            {
                // The writer owns the memory stream here too, so the text must be read back inside
                // this block, before disposing the writer closes the stream.
                using (XmlDictionaryWriter writer = JsonReaderWriterFactory.CreateJsonWriter(ms, Encoding.UTF8, true, indent, "\t"))
                {
                    try
                    {
                        serializer.WriteObject(writer, obj);
                    }
                    catch (Exception)
                    {
                        throw;
                    }
                    writer.Flush();
                    using (StreamReader reader = new StreamReader(ms))
                    {
                        // Writing left the position at the end; without rewinding, ReadToEnd would
                        // return an empty string.
                        ms.Seek(0, SeekOrigin.Begin);
                        return reader.ReadToEnd();
                    }
                }
            }
        }

        public static T ReadObjectFromJsonFile<T>(String path)
        {
            // FileMode.Open requires the file to exist; a missing path throws rather than yielding
            // default(T).
            using (FileStream fs = new FileStream(path, FileMode.Open))
            {
                return ReadObjectFromJsonStream<T>(fs);
            }
        }

        public static T ReadObjectFromJsonStream<T>(Stream stream)
        {
            // A null stream yields default(T), e.g. null for a class type, without touching the
            // serializer.
            if (stream == null)
                return default(T);

            DataContractJsonSerializer serializer = new DataContractJsonSerializer(typeof(T));
            object result = serializer.ReadObject(stream);
            return result != null ? (T)result : default(T);
        }

        public static T ReadObjectFromJsonString<T>(String str)
        {
            DataContractJsonSerializer serializer = new DataContractJsonSerializer(typeof(T));

            // The text is encoded to UTF-8 bytes for the JSON reader, so str must not be null.
            using (MemoryStream stream = new MemoryStream(Encoding.UTF8.GetBytes(str)))
            {
                object obj = serializer.ReadObject(stream);
                return obj != null ? (T)obj : default(T);
            }
        }
    }
}
