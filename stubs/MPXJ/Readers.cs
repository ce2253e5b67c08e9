// Stand-in for MPXJ.Net (not the MPXJ library): the readers 007 uses. UniversalProjectReader looks at a
// file's content and hands back a proxy over the reader that fits: Primavera XER or Primavera PMXML.
using System;
using System.IO;
using System.Text;
using System.Xml.Linq;
using MPXJ.Net.Proxy;

namespace MPXJ.Net
{
    public interface IProjectReader
    {
        ProjectFile Read(string fileName);
    }

    public sealed class UniversalProjectReader
    {
        public ProjectReaderProxy GetProjectReaderProxy(string fileName)
        {
            byte[] head = new byte[512];
            int length;
            using (FileStream stream = File.OpenRead(fileName))
                length = stream.Read(head, 0, head.Length);
            string text = Encoding.UTF8.GetString(head, 0, length).TrimStart('\uFEFF', ' ', '\t', '\r', '\n');

            if (text.StartsWith("ERMHDR", StringComparison.Ordinal))
                return new ProjectReaderProxy(new PrimaveraXERFileReader(), fileName);
            if (text.StartsWith("<", StringComparison.Ordinal) && text.Contains("APIBusinessObjects"))
                return new ProjectReaderProxy(new PrimaveraPMFileReader(), fileName);
            throw new NotSupportedException("The file is neither a Primavera XER nor a Primavera PMXML file: " + fileName);
        }
    }

    /// <summary>Reads a Primavera PMXML file, which the PMXML writer writes back as it is.</summary>
    public sealed class PrimaveraPMFileReader : IProjectReader
    {
        public ProjectFile Read(string fileName) => new ProjectFile { PmxmlSource = XDocument.Load(fileName) };
    }
}

namespace MPXJ.Net.Proxy
{
    /// <summary>A reader chosen for one file, ready to read it.</summary>
    public sealed class ProjectReaderProxy
    {
        private readonly string fileName;

        internal ProjectReaderProxy(IProjectReader reader, string fileName)
        {
            ProjectReader = reader;
            this.fileName = fileName;
        }

        public IProjectReader ProjectReader { get; }

        public ProjectFile Read() => ProjectReader.Read(fileName);
    }
}
