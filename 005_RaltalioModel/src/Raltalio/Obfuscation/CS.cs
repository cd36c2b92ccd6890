/*
 * Loads an embedded resource once into a byte array and serves length-prefixed UTF-16 strings from
 * it by byte offset. StringTable's static constructor passes the resource stream to
 * ResourceDecoder.Decode. Decode reads a flag byte and, as flagged, DES-decrypts, then inflates
 * the rest of the stream. It uses static buffers shared across calls under one lock.
 */
using System;


namespace Raltalio.Obfuscation
{
    internal class StringTable
    {
        /// <summary>
        /// Decoded resource bytes, filled once by the static constructor; Get indexes into them by
        /// byte offset.
        /// </summary>
        internal static readonly byte[]
            Data;

        static StringTable()
        {

            if (Data == null)
            {
                System.Reflection.Assembly assembly =
                    System.Reflection.Assembly.GetExecutingAssembly();

                // The resource name is the assembly name joined to itself; a null stream here
                // makes Decode throw on its first ReadByte, failing the type initializer.
                System.IO.Stream stream =
                    assembly.GetManifestResourceStream(
                    assembly.GetName().Name +
                     assembly.GetName().Name

                    );
                Data =
                    ResourceDecoder.
                    Decode(stream);

            }
        }


        /// <summary>
        /// index is a byte offset into Data, not an entry number. The prefix is 1, 2 or 4 bytes,
        /// chosen by the top two bits of its first byte, and the length counts bytes, not chars.
        /// </summary>
        internal static string Get(
                int index
            )
        {
            int len = 0;

            // 長さの求める
            if ((Data[index] & 0x80) == 0)
            {
                // High bit clear gives a one-byte length of 0 to 127; for example 0x0A gives 10
                // bytes, which decode to 5 chars.
                len = Data[index];
                index++;
            }
            else if ((Data[index] & 0x40) == 0)
            {
                // Bits 10 give a 14-bit length over two bytes; for example 0x81 0x02 gives (0x01
                // << 8) | 0x02 = 258.
                len = (Data[index] & ~0x80) << 8;
                len |= Data[index + 1];
                index += 2;
            }
            else
            {
                // Bits 11 give a 30-bit length: the low 6 bits of the first byte followed by three
                // more bytes.
                len = (Data[index] & ~0xC0) << 24;
                len |= Data[index + 1] << 16;
                len |= Data[index + 2] << 8;
                len |= Data[index + 3];
                index += 4;
            }

            // A zero length returns an empty string without decoding anything.
            if (len < 1)
                return string.Empty;


            // UTF-16 文字列データを string に変形
            // バイト配列が char 配列に変形される
            string result = System.Text.Encoding.Unicode.GetString(
                    Data, // source array
                    index,   // start index
                    len                         // length
                );

            // Interning makes repeated calls for the same offset return one shared string
            // instance.
            return string.Intern(result);
        }
    }

    internal class ResourceDecoder
    {
        /// <summary>
        /// Holds decrypted bytes and is reused across calls; it is created on first use.
        /// </summary>
        private static System.IO.MemoryStream
            decryptBuffer;

        private static object
            syncRoot;

        private static System.IO.MemoryStream
            inflateBuffer;

        /// <summary>
        /// These sentinel values mean no preset capacity, so the first buffer is sized from the
        /// stream length instead.
        /// </summary>
        private static int
            decryptCapacity = int.MaxValue;
        private static int
            inflateCapacity = int.MinValue;

        static ResourceDecoder()
        {
            decryptCapacity = int.MaxValue;
            inflateCapacity = int.MinValue;
            decryptBuffer = null;
            inflateBuffer= null;
            syncRoot = new object();
        }

        /// <summary>
        /// The flag byte's bit 0x01 selects DES decryption and bit 0x02 selects Deflate
        /// decompression. When both are set, decryption runs first and decompression reads its
        /// output. The lock serializes use of the shared static buffers.
        /// </summary>
        internal static byte[] Decode(System.IO.Stream input)
        {
            System.IO.Stream current;
            System.IO.MemoryStream result;
            byte flags;

            lock (syncRoot)
            {

                current = input;
                result = null;
                flags = (byte)input.ReadByte();

                if ((flags & 0x01) != 0)
                {
                    System.Security.Cryptography.DESCryptoServiceProvider des
                        = new System.Security.Cryptography.DESCryptoServiceProvider();

                    // IV , キー は埋め込まれる
                    byte[] iv =
                        new byte[8];
                    // After the flag byte the stream holds an 8-byte IV, then an 8-byte key, then
                    // ciphertext up to the end.
                    input.Read(iv, 0, 8);
                    des.IV = iv;

                    byte[] key =
                        new byte[8];
                    input.Read(key, 0, 8);

                    bool keyIsEmpty = true;
                    foreach (byte b in key)
                        if (b != 0x00)
                        {
                            keyIsEmpty = false;
                            break;
                        }

                    // If every key byte is zero, the key comes from the executing assembly's
                    // public-key token instead.
                    if (keyIsEmpty)
                        key =
                            System.Reflection.Assembly.GetExecutingAssembly().GetName().GetPublicKeyToken();

                    des.Key = key;

                    if (decryptBuffer == null)
                    {
                        if (decryptCapacity == int.MaxValue)
                            decryptBuffer = new System.IO.MemoryStream((int)input.Length);
                        else
                            decryptBuffer = new System.IO.MemoryStream(decryptCapacity);
                    }

                    // Writing restarts at the beginning of the shared buffer.
                    decryptBuffer.Position = 0L;

                    // 復号化
                    System.Security.Cryptography.ICryptoTransform decryptor =
                        des.CreateDecryptor();

                    int inBlockSize = decryptor.InputBlockSize;// inBlockSize
                    // バッファ
                    byte[] outBuffer = new byte[decryptor.OutputBlockSize];
                    byte[] inBuffer = new byte[decryptor.InputBlockSize];
                    // スタート位置(暗号化ブロックヘッダの長さ))
                    int position = (int)input.Position;

                    // The strict < keeps the last block for TransformFinalBlock, which removes
                    // padding. For example, with 8-byte blocks and a 41-byte stream, position goes
                    // 17 to 25 to 33, and the final 8 bytes go to TransformFinalBlock.
                    for (; position + inBlockSize < input.Length;
                         position += inBlockSize)
                    {
                        input.Read(inBuffer,
                            0x00, inBlockSize);
                        int written =
                            decryptor.TransformBlock(
                            inBuffer,   // 入力バッファ
                            0x00,                   // 入力オフセット
                            inBlockSize,      // 書き込みバイトサイズ
                            outBuffer,   // 出力バッファ先
                            0x00); /* 出力オフセット */

                        decryptBuffer.Write(outBuffer, 0x00,
                            written);
                    }

                    input.Read(inBuffer, 0x00,
                        (int)input.Length - position);

                    byte[] finalBlock
                        = decryptor.TransformFinalBlock(
                        inBuffer,
                        0x00,
                        (int)input.Length - position);
                    decryptBuffer.Write(finalBlock, 0x00,
                        finalBlock.Length);
                    // Decompression reads from the decrypted data, so its position must start at
                    // 0.
                    current = decryptBuffer;
                    // 一応戻しておく
                    current.Position = 0L;


                    // キャッシュ
                    result = decryptBuffer;
                }

                if ((flags & 0x02) != 0)
                {
                    try
                    {
                        if (inflateBuffer == null)
                        {
                            if (inflateCapacity == int.MinValue)
                                inflateBuffer = new System.IO.MemoryStream((int)current.Length * 2);
                            else
                                inflateBuffer = new System.IO.MemoryStream(inflateCapacity);
                        }

                        inflateBuffer.Position = 0L;
  
                        System.IO.Compression.DeflateStream deflate
                            = new System.IO.Compression.DeflateStream(current, System.IO.Compression.CompressionMode.Decompress);

                        // Reads in 1000-byte chunks and continues only while a read fills a whole
                        // chunk.
                        int chunkSize = 1000;
                        byte[] chunk = new byte[chunkSize];


                        int read;
                        do
                        {
                            read = deflate.Read(chunk, 0, chunkSize);
                            if (read > 0)
                                inflateBuffer.Write(chunk, 0x00, read);
                        }
                        while (read >= chunkSize);

                        result = inflateBuffer;
                    }

                    catch (System.Exception)
                    {

                    }
                }

                // result is the buffer of the last stage that ran; ToArray returns a copy, so the
                // shared buffer can be reused by the next call.
                if (result!=null)
                    return result.ToArray();

                else
                {
                    // With neither flag set, the bytes after the flag byte are returned unchanged.
                    byte[] rest = new byte[input.Length - input.Position];

                    int restRead
                        = input.Read(rest, 0x00, rest.Length);

                    return rest;
                }
            }
        }
        public ResourceDecoder()
        {
        }
    }
}
