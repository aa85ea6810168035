/*
 * Adapts a COM IStream to System.IO.Stream so that .NET readers and writers can use it. Read and
 * Write go through a scratch array when the .NET offset is not zero. Read and Seek receive the
 * byte count or the new position through a small unmanaged cell that is freed afterwards. Dispose
 * drops the wrapped stream, after which CanRead, CanSeek and CanWrite report false. The commit
 * happens only on the first Dispose, and only when commitOnClose was set.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;
using System.Runtime.InteropServices.ComTypes;

namespace Talratra.Testplan.SolidWorks.Data
{
    /// <summary>
    /// A .NET stream over the COM stream of a document's 3rd-party storage. A stream opened for
    /// writing commits on closing.
    /// </summary>
    public class ComStream : Stream
    {
        private IStream _stream;
        private readonly bool _writable;
        private readonly bool _commitOnClose;

        public ComStream(IStream stream, bool writable, bool commitOnClose)
        {
            _stream = stream;
            _writable = writable;
            _commitOnClose = commitOnClose;
        }

        public override bool CanRead
        {
            get { return _stream != null; }
        }

        public override bool CanSeek
        {
            get { return _stream != null; }
        }

        public override bool CanWrite
        {
            get { return _stream != null && _writable; }
        }

        public override long Length
        {
            get
            {
                System.Runtime.InteropServices.ComTypes.STATSTG statistics;
                // Flag 1 (STATFLAG_NONAME) leaves out the element name, so only the size is
                // requested.
                _stream.Stat(out statistics, 1);
                return statistics.cbSize;
            }
        }

        public override long Position
        {
            get { return Seek(0, SeekOrigin.Current); }
            set { Seek(value, SeekOrigin.Begin); }
        }

        public override int Read(byte[] buffer, int offset, int count)
        {
            // IStream.Read fills its array from index 0. A non-zero offset therefore reads into a
            // scratch array of count bytes and then copies the bytes into place.
            var data = offset == 0 ? buffer : new byte[count];
            var read = Marshal.AllocHGlobal(sizeof(int));
            try
            {
                _stream.Read(data, count, read);
                var bytesRead = Marshal.ReadInt32(read);
                if (offset != 0)
                {
                    // Only the bytes actually read are copied. For example, offset 10 and count
                    // 100 with 40 bytes left copies 40 bytes into buffer[10] through buffer[49].
                    Array.Copy(data, 0, buffer, offset, bytesRead);
                }

                return bytesRead;
            }
            finally
            {
                Marshal.FreeHGlobal(read);
            }
        }

        public override void Write(byte[] buffer, int offset, int count)
        {
            var data = buffer;
            if (offset != 0)
            {
                data = new byte[count];
                Array.Copy(buffer, offset, data, 0, count);
            }

            // Passing a null pointer means the count of bytes written is not returned.
            _stream.Write(data, count, IntPtr.Zero);
        }

        public override long Seek(long offset, SeekOrigin origin)
        {
            var position = Marshal.AllocHGlobal(sizeof(long));
            try
            {
                // SeekOrigin's values 0, 1 and 2 equal STREAM_SEEK_SET, STREAM_SEEK_CUR and
                // STREAM_SEEK_END, so the cast passes the origin through unchanged. The new
                // position comes back through the unmanaged cell.
                _stream.Seek(offset, (int)origin, position);
                return Marshal.ReadInt64(position);
            }
            finally
            {
                Marshal.FreeHGlobal(position);
            }
        }

        public override void SetLength(long value)
        {
            _stream.SetSize(value);
        }

        /// <summary>
        /// Writes go straight to the COM stream, and committing is left to Dispose.
        /// </summary>
        public override void Flush()
        {
        }

        protected override void Dispose(bool disposing)
        {
            if (_stream != null && _commitOnClose)
            {
                // Flag 0 is STGC_DEFAULT. The commit runs before the reference is dropped.
                _stream.Commit(0);
            }

            // Clearing the reference makes a second Dispose skip the commit.
            _stream = null;
            base.Dispose(disposing);
        }
    }
}
