// Stand-in for the List & Label project object model (DOM): opens a project file and reads or
// writes its user data (the comment iBS keeps in it). The stand-in's project files are plain
// text, one "Name=Value" line each; other lines are kept as they are.
using System;
using System.Collections.Generic;
using System.IO;
using System.Text;

namespace combit.Reporting.Dom
{
    public abstract class ProjectBase : IDisposable
    {
        private readonly List<string> lines = new List<string>();
        private string file;

        protected ProjectBase(ListLabel listLabel) { }

        public string UserData { get; set; } = "";

        public void Open(string fileName, LlDomFileMode fileMode, LlDomAccessMode accessMode, bool withCaching)
        {
            file = fileName;
            lines.Clear();
            UserData = "";
            if (fileMode == LlDomFileMode.Open && !File.Exists(fileName))
                throw new FileNotFoundException("Projektdatei nicht gefunden", fileName);
            if (!File.Exists(fileName)) return;
            foreach (string line in File.ReadAllLines(fileName, Encoding.UTF8))
            {
                if (line.StartsWith("UserData=", StringComparison.Ordinal))
                    UserData = line.Substring(9).Replace("\\n", "\n").Replace("\\r", "\r");
                else
                    lines.Add(line);
            }
        }

        public void Save()
        {
            var all = new List<string> { "UserData=" + (UserData ?? "").Replace("\r", "\\r").Replace("\n", "\\n") };
            all.AddRange(lines);
            File.WriteAllLines(file, all.ToArray(), Encoding.UTF8);
        }

        public void Close() { file = null; }

        public void Dispose() { Close(); }
    }
}
