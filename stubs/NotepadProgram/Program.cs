// Stand-in for the Notepad program (notepad.exe), also started as WordPad, that the screens start
// with a log, a list or a text file. Notepad and WordPad are host programs and are not rebuilt:
// the stand-in is a plain window showing the text of the file it is given (an RTF file as its
// text), or an empty one without a file.
using System;
using System.IO;
using System.Windows.Forms;

namespace NotepadProgram
{
    public static class Program
    {
        [STAThread]
        public static void Main(string[] args)
        {
            // Like Notepad, the whole command line names the file, quoted or not.
            var datei = string.Join(" ", args).Trim('"');
            // Mono hands an unquoted path on through a shell-like split that drops its backslashes
            // ("/tmp\KAL250_IBS.txt" comes as "/tmpKAL250_IBS.txt"): the separator goes back after
            // the longest folder that the name begins with.
            for (var i = datei.Length - 1; i > 1 && !File.Exists(datei); i--)
                if (Directory.Exists(datei.Substring(0, i)) && File.Exists(Path.Combine(datei.Substring(0, i), datei.Substring(i))))
                    datei = Path.Combine(datei.Substring(0, i), datei.Substring(i));
            var feld = new RichTextBox { Dock = DockStyle.Fill, ReadOnly = true, WordWrap = false };
            if (datei != "")
            {
                var text = File.ReadAllText(datei);
                if (text.StartsWith(@"{\rtf")) feld.Rtf = text; else feld.Text = text;
            }
            var fenster = new Form { Text = (datei == "" ? "Unbenannt" : Path.GetFileName(datei)) + " - Editor", Width = 800, Height = 600 };
            fenster.Controls.Add(feld);
            Application.Run(fenster);
        }
    }
}
