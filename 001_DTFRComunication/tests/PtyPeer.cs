/*
 * Gives the tests the device's end of a serial line through libc. It opens a pseudo-terminal
 * master and links its slave path as COM<n> in the working folder, which is where the class under
 * test opens its port. Read polls the master and gathers bytes until the line has been quiet for
 * 50 ms. Write sends a reply back. Dispose closes the master and removes the link.
 */
using System;
using System.IO;
using System.Runtime.InteropServices;

namespace DTFR_Comunication.Tests
{
    // The device's end of the line: a pseudo-terminal whose other end is linked as COM<n> in the working folder.
    sealed class PtyPeer : IDisposable
    {
        [DllImport("libc")] static extern int posix_openpt(int flags);
        [DllImport("libc")] static extern int grantpt(int fd);
        [DllImport("libc")] static extern int unlockpt(int fd);
        [DllImport("libc")] static extern IntPtr ptsname(int fd);
        [DllImport("libc")] static extern nint read(int fd, byte[] buf, nint count);
        [DllImport("libc")] static extern nint write(int fd, byte[] buf, nint count);
        [DllImport("libc")] static extern int poll(long[] fds, uint nfds, int timeout);
        [DllImport("libc")] static extern int close(int fd);

        readonly int fd;
        readonly string link;

        public PtyPeer(int port)
        {
            fd = posix_openpt(2 | 0x100); // O_RDWR | O_NOCTTY
            // grantpt and unlockpt must both succeed before the slave side can be opened.
            if (fd < 0 || grantpt(fd) != 0 || unlockpt(fd) != 0) throw new IOException("no pseudo-terminal");
            link = Path.GetFullPath("COM" + port);
            // File.Delete does nothing when the path is absent. CreateSymbolicLink would fail if a
            // file already existed at that path.
            File.Delete(link);
            File.CreateSymbolicLink(link, Marshal.PtrToStringAnsi(ptsname(fd)));
        }

        /// <summary>
        /// On a little-endian machine, this long lays out as a pollfd: fd in the low 32 bits,
        /// events 1 (POLLIN) above it, and revents zero.
        /// </summary>
        bool Poll(int ms) => poll(new long[] { (uint)fd | (1L << 32) }, 1, ms) > 0; // POLLIN

        // What the class wrote: bytes until the line is quiet for 50 ms.
        public byte[] Read(int ms = 3000)
        {
            var got = new MemoryStream();
            byte[] buf = new byte[4096];
            // The loop waits up to ms for the first bytes, then up to 50 ms for each further
            // chunk.
            for (bool ready = Poll(ms); ready; ready = Poll(50))
            {
                nint n = read(fd, buf, buf.Length);
                // A return of 0 or less (end or error) stops the read and returns what was
                // gathered.
                if (n <= 0) break;
                got.Write(buf, 0, (int)n);
            }
            return got.ToArray();
        }

        public void Write(byte[] b) => write(fd, b, b.Length);

        public void Dispose()
        {
            close(fd);
            File.Delete(link);
        }
    }
}
