/*
 * Copies a whole file into another file through Xceed's CompressedStream, either compressing or
 * decompressing it, with XCeedInit setting the library's licence key. Each public method opens the
 * source for reading, creates or overwrites the destination, wraps one side in CompressedStream
 * and hands the pair to StreamCopy, which moves the bytes and then closes both streams it was
 * given.
 */
using System;
using System.IO;
using Xceed.Compression;

namespace MiteTix.Utilities
{
    public class CMyXCeed
    {
        public CMyXCeed()
        {
        }

        public static void XCeedInit()
        {
            try
            {
                // Any exception from setting the key is caught and discarded.
                Licenser.LicenseKey = "XXXXX-XXXXX-XXXXX-XXXX";
            }
            catch (Exception)
            {
            }
        }

        public static void DoCompress(string sourceFile, string destFile)
        {
            FileStream sourceStream = new FileStream(sourceFile, FileMode.Open, FileAccess.Read);
            FileStream destStream = new FileStream(destFile, FileMode.Create, FileAccess.Write);
            // Bytes written to compressedStream come out compressed in destStream.
            CompressedStream compressedStream = new CompressedStream(destStream);
            StreamCopy(sourceStream, compressedStream);
        }

        public static void DoDecompress(string sourceFile, string destFile)
        {
            FileStream sourceStream = new FileStream(sourceFile, FileMode.Open, FileAccess.Read);
            FileStream destStream = new FileStream(destFile, FileMode.Create, FileAccess.Write);
            // Reads from compressedStream return the decompressed contents of sourceStream.
            CompressedStream compressedStream = new CompressedStream(sourceStream);
            StreamCopy(compressedStream, destStream);
        }

        private static void StreamCopy(Stream sourceStream, Stream destStream)
        {
            try
            {
                int count;
                byte[] buffer = new byte[32768];
                // Read returns 0 only at end of stream and may return fewer than 32768 bytes, so
                // count is used when writing.
                while ((count = sourceStream.Read(buffer, 0, buffer.Length)) > 0)
                {
                    destStream.Write(buffer, 0, count);
                }
            }
            finally
            {
                // The finally block closes both streams even if Read or Write throws.
                sourceStream.Close();
                destStream.Close();
            }
        }
    }
}
