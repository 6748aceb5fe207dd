// Stand-in for J#'s vjslib: only the java.io, java.util and java.util.zip members that
// Office.Utils/src/Zip.cs calls, handing on to System.IO and System.IO.Compression.
using System;
using System.Collections.Generic;
using System.IO.Compression;

namespace java.io
{
    public class InputStream
    {
        protected System.IO.Stream s;
        public InputStream(System.IO.Stream stream) { s = stream; }
        // Java semantics: number of bytes read, or -1 at the end of the stream.
        public virtual int read(sbyte[] b)
        {
            byte[] buf = new byte[b.Length];
            int n = s.Read(buf, 0, buf.Length);
            // A zero-length array gives -1 here, since Stream.Read returns 0; Java returns 0 for
            // it.
            if (n <= 0) return -1;
            Buffer.BlockCopy(buf, 0, b, 0, n);
            return n;
        }
        public virtual void close() { s.Dispose(); }
    }

    public class OutputStream
    {
        protected internal System.IO.Stream s;
        public OutputStream(System.IO.Stream stream) { s = stream; }
        public virtual void write(sbyte[] b, int off, int len)
        {
            byte[] buf = new byte[len];
            Buffer.BlockCopy(b, off, buf, 0, len);
            s.Write(buf, 0, len);
        }
        public virtual void close() { s.Dispose(); }
    }

    public class FileInputStream : InputStream
    {
        public FileInputStream(string name) : base(System.IO.File.OpenRead(name)) { }
    }

    public class FileOutputStream : OutputStream
    {
        public FileOutputStream(string name) : base(System.IO.File.Create(name)) { }
    }
}

namespace java.util
{
    public interface Enumeration
    {
        bool hasMoreElements();
        object nextElement();
    }
}

namespace java.util.zip
{
    public class ZipEntry
    {
        private readonly string name;
        internal ZipArchiveEntry entry;
        public ZipEntry(string name) { this.name = name; }
        public string getName() { return name; }
        public bool isDirectory() { return name.EndsWith("/"); }
    }

    public class ZipOutputStream : java.io.OutputStream
    {
        private readonly ZipArchive archive;
        private System.IO.Stream current;
        public ZipOutputStream(java.io.OutputStream os) : base(os.s)
        {
            archive = new ZipArchive(os.s, ZipArchiveMode.Create, true);
        }
        public void putNextEntry(ZipEntry e)
        {
            closeEntry();
            current = archive.CreateEntry(e.getName()).Open();
        }
        /// <summary>
        /// With no entry open, this throws NullReferenceException, where Java throws ZipException.
        /// </summary>
        public override void write(sbyte[] b, int off, int len)
        {
            byte[] buf = new byte[len];
            Buffer.BlockCopy(b, off, buf, 0, len);
            current.Write(buf, 0, len);
        }
        public void closeEntry()
        {
            if (current != null) { current.Dispose(); current = null; }
        }
        public override void close()
        {
            closeEntry();
            archive.Dispose();
            s.Dispose();
        }
    }

    public class ZipFile
    {
        private readonly ZipArchive archive;
        public ZipFile(string name) { archive = ZipFile_Open(name); }
        // The archive is read into memory when opened, so the file stays free: an entry may be unpacked over
        // the archive's own path, as happens on case-sensitive file systems (iCMETA_OBJECT_PRINT.GetFile).
        private static ZipArchive ZipFile_Open(string name)
        {
            return new ZipArchive(new System.IO.MemoryStream(System.IO.File.ReadAllBytes(name)), ZipArchiveMode.Read);
        }
        public java.util.Enumeration entries()
        {
            List<object> list = new List<object>();
            foreach (ZipArchiveEntry a in archive.Entries)
            {
                ZipEntry e = new ZipEntry(a.FullName);
                e.entry = a;
                list.Add(e);
            }
            return new ListEnumeration(list);
        }
        /// <summary>
        /// Only entries from entries() carry an archive entry. Java finds the entry by its name, so
        /// a new ZipEntry(name) works there but throws NullReferenceException here.
        /// </summary>
        public java.io.InputStream getInputStream(ZipEntry e) { return new java.io.InputStream(e.entry.Open()); }
        public void close() { archive.Dispose(); }

        private class ListEnumeration : java.util.Enumeration
        {
            private readonly List<object> items;
            private int pos;
            public ListEnumeration(List<object> items) { this.items = items; }
            public bool hasMoreElements() { return pos < items.Count; }
            public object nextElement() { return items[pos++]; }
        }
    }
}
