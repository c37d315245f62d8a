// Stand-in for Xceed.Compression (commercial, not served by any registry here).
// Only the members the callers use (012 CMyXCeed): Licenser.LicenseKey and CompressedStream,
// which decompresses what it reads from the wrapped stream and compresses what is written to it.
// The format is gzip (System.IO.Compression), so `gzip` makes and reads the same files.
using System;
using System.IO;
using System.IO.Compression;

namespace Xceed.Compression
{
    public sealed class Licenser
    {
        private Licenser()
        {
        }

        public static string LicenseKey { get; set; }
    }

    public class CompressedStream : Stream
    {
        private readonly Stream inner;
        private GZipStream gzip;

        public CompressedStream(Stream inner)
        {
            this.inner = inner;
        }

        public override bool CanRead { get { return inner.CanRead; } }
        public override bool CanWrite { get { return inner.CanWrite; } }
        public override bool CanSeek { get { return false; } }
        public override long Length { get { throw new NotSupportedException(); } }
        public override long Position
        {
            get { throw new NotSupportedException(); }
            set { throw new NotSupportedException(); }
        }

        public override int Read(byte[] buffer, int offset, int count)
        {
            if (gzip == null)
                gzip = new GZipStream(inner, CompressionMode.Decompress, true);
            return gzip.Read(buffer, offset, count);
        }

        public override void Write(byte[] buffer, int offset, int count)
        {
            if (gzip == null)
                gzip = new GZipStream(inner, CompressionMode.Compress, true);
            gzip.Write(buffer, offset, count);
        }

        public override void Flush()
        {
            inner.Flush();
        }

        public override long Seek(long offset, SeekOrigin origin) { throw new NotSupportedException(); }
        public override void SetLength(long value) { throw new NotSupportedException(); }

        protected override void Dispose(bool disposing)
        {
            if (disposing)
            {
                // Nothing written yet on a write-only stream: still leave an (empty) gzip file.
                if (gzip == null && inner.CanWrite && !inner.CanRead)
                    gzip = new GZipStream(inner, CompressionMode.Compress, true);
                if (gzip != null)
                    gzip.Dispose();
                inner.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
