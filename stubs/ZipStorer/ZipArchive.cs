// Stand-in for the same ZipStorer class that 039_QuasaRo carried under the name ZipArchive
// (QuasaRo.Utilerias.Compresor; not in the repo): the members Comprimir and Descomprimir call,
// done with System.IO.Compression. Compiled into QuasaRo.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;

namespace QuasaRo.Utilerias.Compresor
{
    public class ZipArchive
    {
        public enum CompressionMethod : ushort { Stored = 0, Deflated = 8 }

        public class ZipEntry
        {
            public string FilenameInZip;
            internal ZipArchiveEntry Entry;
        }

        private System.IO.Compression.ZipArchive archive;

        public bool IgnoreFormat { get; set; }

        public static ZipArchive Create(Stream stream, string comment)
        {
            return new ZipArchive { archive = new System.IO.Compression.ZipArchive(stream, ZipArchiveMode.Create, true) };
        }

        public static ZipArchive Open(Stream stream, FileAccess access)
        {
            var mode = access == FileAccess.Read ? ZipArchiveMode.Read : ZipArchiveMode.Update;
            return new ZipArchive { archive = new System.IO.Compression.ZipArchive(stream, mode, true) };
        }

        /// <summary>
        /// Copies the source from its current position into a new entry.
        /// </summary>
        public void AddEntry(CompressionMethod method, string filenameInZip, Stream source, DateTime modTime, string comment)
        {
            var entry = archive.CreateEntry(filenameInZip, method == CompressionMethod.Stored ? CompressionLevel.NoCompression : CompressionLevel.Optimal);
            entry.LastWriteTime = modTime;
            using (var destino = entry.Open())
            {
                source.CopyTo(destino);
            }
        }

        public List<ZipEntry> Entries()
        {
            var lista = new List<ZipEntry>();
            foreach (var entry in archive.Entries)
                lista.Add(new ZipEntry { FilenameInZip = entry.FullName, Entry = entry });
            return lista;
        }

        /// <summary>
        /// Appends the entry's bytes to the stream.
        /// </summary>
        public bool Extract(ZipEntry entry, Stream stream)
        {
            using (var origen = entry.Entry.Open())
            {
                origen.CopyTo(stream);
            }
            return true;
        }

        public void Close()
        {
            archive.Dispose();
        }
    }
}
