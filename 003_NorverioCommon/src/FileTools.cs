using System;
using System.IO;
using System.IO.Compression;
using System.Security.Cryptography;
using System.Text;

namespace Norverio.Common
{
    public static class FileTools
    {
        /// <summary>
        /// SHA-512 of the file's bytes as 128 upper-case hex digits, the form the settings and the
        /// add-in compare with.
        /// </summary>
        public static string FileHash(string path)
        {
            using (var stream = File.OpenRead(path))
            using (var sha = new SHA512Managed())
            {
                return BitConverter.ToString(sha.ComputeHash(stream)).Replace("-", "");
            }
        }

        /// <summary>
        /// The key database is GZip-compressed UTF-8 text.
        /// </summary>
        public static string Decompress(byte[] data)
        {
            using (var zip = new GZipStream(new MemoryStream(data), CompressionMode.Decompress))
            using (var reader = new StreamReader(zip, Encoding.UTF8))
            {
                return reader.ReadToEnd();
            }
        }
    }
}
