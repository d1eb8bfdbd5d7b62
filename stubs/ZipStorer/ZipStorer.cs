// Stand-in for ZipStorer (the small zip class that 042_FenlaTix carried as source in
// FenlaTix.Utilerias.Compresor.Librerias, not in the repo): the members Comprimir and
// Descomprimir call, done with System.IO.Compression.ZipArchive. Compiled into FenlaTix.
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;

namespace FenlaTix.Utilerias.Compresor.Librerias
{
    public class ZipStorer
    {
        public enum Compression : ushort { Store = 0, Deflate = 8 }

        public class ZipFileEntry
        {
            public string FilenameInZip;
            internal ZipArchiveEntry Entry;
        }

        private ZipArchive archive;

        public bool EncodeUTF8 { get; set; }

        public static ZipStorer Create(Stream stream, string comment)
        {
            return new ZipStorer { archive = new ZipArchive(stream, ZipArchiveMode.Create, true) };
        }

        public static ZipStorer Open(Stream stream, FileAccess access)
        {
            var mode = access == FileAccess.Read ? ZipArchiveMode.Read : ZipArchiveMode.Update;
            return new ZipStorer { archive = new ZipArchive(stream, mode, true) };
        }

        /// <summary>
        /// Copies the source from its current position into a new entry.
        /// </summary>
        public void AddStream(Compression method, string filenameInZip, Stream source, DateTime modTime, string comment)
        {
            var entry = archive.CreateEntry(filenameInZip, method == Compression.Store ? CompressionLevel.NoCompression : CompressionLevel.Optimal);
            entry.LastWriteTime = modTime;
            using (var destino = entry.Open())
            {
                source.CopyTo(destino);
            }
        }

        public List<ZipFileEntry> ReadCentralDir()
        {
            var lista = new List<ZipFileEntry>();
            foreach (var entry in archive.Entries)
                lista.Add(new ZipFileEntry { FilenameInZip = entry.FullName, Entry = entry });
            return lista;
        }

        public bool ExtractFile(ZipFileEntry zfe, Stream stream)
        {
            if (!stream.CanWrite)
                return false;
            using (var origen = zfe.Entry.Open())
            {
                origen.CopyTo(stream);
            }
            return true;
        }

        /// <summary>
        /// Writes the central directory; the underlying stream stays open.
        /// </summary>
        public void Close()
        {
            archive.Dispose();
        }
    }
}
