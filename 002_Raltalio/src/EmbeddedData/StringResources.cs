/*
 * Keeps a decoded table of length-prefixed UTF-16 strings and returns one by its byte offset. The
 * static constructor opens a resource whose name is built from the running assembly's simple name
 * and decodes it through ResourceStreamDecoder. GetString reads a 1-, 2- or 4-byte big-endian
 * length prefix at the offset, then decodes that many bytes.
 */
using System.IO;
using System.Reflection;
using System.Text;

namespace EmbeddedData
{
    class StringResources
    {
        internal static readonly byte[] stringData;
        static StringResources()
        {
            if (stringData == null)
            {
                Assembly executingAssembly = Assembly.GetExecutingAssembly();
                Stream resourceStream = executingAssembly.GetManifestResourceStream(executingAssembly.GetName().Name + "" + executingAssembly.GetName().Name + "");
                stringData = ResourceStreamDecoder.DecodeResource(resourceStream);
            }
        }

        public StringResources()
        {
        }

        internal static string GetString(int offset)
        {
            int length = 0;
            // A prefix byte below 128 is the length itself. A byte of the form 10xxxxxx starts a
            // 14-bit length, so bytes 0x81 0x2C give (1 << 8) | 0x2C = 300. A byte of the form
            // 11xxxxxx starts a 30-bit length over 4 bytes.
            if ((stringData[offset] & 128) == 0)
            {
                length = stringData[offset];
                offset += 1;
            }
            else if ((stringData[offset] & 64) == 0)
            {
                length = (stringData[offset] & 127) << 8;
                length |= stringData[offset + 1];
                offset += 2;
            }
            else
            {
                length = (stringData[offset] & 63) << 24;
                length |= stringData[offset + 1] << 16;
                length |= stringData[offset + 2] << 8;
                length |= stringData[offset + 3];
                offset += 4;
            }
            if (length < 1)
            {
                return string.Empty;
            }
            // The length counts bytes, not characters. Encoding.Unicode uses 2 bytes per character
            // here, so 300 bytes give 150 characters.
            string value = Encoding.Unicode.GetString(stringData, offset, length);
            // Interning returns the pooled instance, so equal strings share one object.
            return string.Intern(value);
        }
    }
}
