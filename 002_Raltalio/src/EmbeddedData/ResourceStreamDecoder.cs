/*
 * Turns a resource stream into bytes according to a one-byte header. Bit 0x1 means the data is
 * DES-decrypted with an 8-byte IV and an 8-byte key that follow the header. If the key bytes are
 * all zero, the running assembly's public key token is used instead. Bit 0x2 means the data,
 * decrypted or not, is then Deflate-decompressed. The two static MemoryStream buffers are created
 * on first use and reused by later calls, which rewind them to position 0. The lock on syncRoot
 * keeps concurrent callers from sharing them at the same time.
 */
using System;
using System.Security.Cryptography;
using System.IO;
using System.Reflection;
using System.IO.Compression;

namespace EmbeddedData
{
    class ResourceStreamDecoder
    {
        static MemoryStream decryptionBuffer;
        static MemoryStream decompressionBuffer;
        static object syncRoot;
        /// <summary>
        /// These are sentinels. MaxValue means the decryption buffer is sized from the input
        /// length, and MinValue means the decompression buffer gets twice the decrypted length.
        /// Nothing shown changes them after the static constructor.
        /// </summary>
        static int decryptionBufferSize;
        static int decompressionBufferSize;


        static ResourceStreamDecoder()
        {
            decryptionBufferSize = Int32.MaxValue;
            decompressionBufferSize = Int32.MinValue;
            decryptionBuffer = null;
            decompressionBuffer = null;
            syncRoot = new object();
        }

        public ResourceStreamDecoder()
        {
        }

        internal static byte[] DecodeResource(Stream input)
        {
            lock (syncRoot)
            {
                Stream current = input;
                MemoryStream result = null;
                // On an empty stream ReadByte returns -1, and the cast turns that into 0xFF, so
                // both flag bits test as set.
                byte flags = (byte)input.ReadByte();
                if ((flags & 0x1) != 0)
                {
                    DESCryptoServiceProvider des = new DESCryptoServiceProvider();
                    byte[] iv = new byte[8];
                    input.Read(iv, 0, 8);
                    des.IV = iv;
                    byte[] key = new byte[8];
                    input.Read(key, 0, 8);
                    bool keyIsEmpty = true;
                    foreach (byte keyByte in key)
                    {
                        if (keyByte != 0)
                        {
                            keyIsEmpty = false;
                            break;
                        }
                    }
                    if (keyIsEmpty)
                    {
                        key = Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken();
                    }
                    des.Key = key;
                    // The buffer is created once and kept. Later calls only rewind it, and its
                    // capacity grows as MemoryStream needs.
                    if (decryptionBuffer == null)
                    {
                        if (decryptionBufferSize == Int32.MaxValue)
                        {
                            decryptionBuffer = new MemoryStream((int)input.Length);
                        }
                        else
                        {
                            decryptionBuffer = new MemoryStream(decryptionBufferSize);
                        }
                    }
                    decryptionBuffer.Position = 0;
                    ICryptoTransform decryptor = des.CreateDecryptor();
                    int inputBlockSize = decryptor.InputBlockSize;
                    byte[] outputBlock = new byte[decryptor.OutputBlockSize];
                    byte[] inputBlock = new byte[decryptor.InputBlockSize];
                    // The loop transforms whole blocks only while more than one block remains, so
                    // that TransformFinalBlock gets the last piece and strips padding. Example:
                    // with 40 bytes of ciphertext after the 17-byte header, Length is 57 and
                    // position starts at 17. The loop runs for positions 17, 25, 33 and 41, then
                    // stops at 49, leaving 8 bytes for the final call.
                    int position = (int)input.Position;
                    while (position + inputBlockSize < input.Length)
                    {
                        int bytesRead = input.Read(inputBlock, 0, inputBlockSize);
                        int bytesWritten = decryptor.TransformBlock(inputBlock, 0, inputBlockSize, outputBlock, 0);
                        decryptionBuffer.Write(outputBlock, 0, bytesWritten);
                        position += inputBlockSize;
                    }
                    int lastBytesRead = input.Read(inputBlock, 0, (int)(input.Length - position));
                    byte[] finalBlock = decryptor.TransformFinalBlock(inputBlock, 0, (int)(input.Length - position));
                    decryptionBuffer.Write(finalBlock, 0, finalBlock.Length);
                    // The decrypted bytes, rewound to the start, become the source that
                    // decompression reads.
                    current = decryptionBuffer;
                    current.Position = 0;
                    result = decryptionBuffer;
                }
                if ((flags & 0x2) != 0)
                {
                    // Any exception during decompression is swallowed. In that case result keeps
                    // its earlier value: the decrypted buffer, or null if nothing was decrypted.
                    try
                    {
                        if (decompressionBuffer == null)
                        {
                            if (decompressionBufferSize == Int32.MinValue)
                            {
                                decompressionBuffer = new MemoryStream((int)current.Length * 2);
                            }
                            else
                            {
                                decompressionBuffer = new MemoryStream(decompressionBufferSize);
                            }
                        }
                        decompressionBuffer.Position = 0;
                        DeflateStream deflateStream = new DeflateStream(current, CompressionMode.Decompress);
                        int chunkSize = 1000;
                        byte[] chunk = new byte[chunkSize];
                        int chunkRead;
                        // Reading continues only while each read fills the whole 1000-byte chunk.
                        // The first shorter read ends the loop.
                        do
                        {
                            chunkRead = deflateStream.Read(chunk, 0, chunkSize);
                            if (chunkRead > 0)
                            {
                                decompressionBuffer.Write(chunk, 0, chunkRead);
                            }
                        }
                        while (chunkRead >= chunkSize);
                        result = decompressionBuffer;
                    }
                    catch (Exception)
                    {
                    }
                }
                // ToArray returns the bytes the buffer holds as a new array.
                if (result != null)
                {
                    return result.ToArray();
                }
                // This is reached only when neither step produced a result. It returns whatever
                // remains in the input from its current position, which is just past the flag byte
                // when no flag was set.
                byte[] rawData = new byte[input.Length - input.Position];
                input.Read(rawData, 0, rawData.Length);
                return rawData;
            }
        }
    }
}
