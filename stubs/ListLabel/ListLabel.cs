// Stand-in for combit List & Label's ListLabel component (a report renderer, not served by any
// registry). It keeps the settings the callers make. Print with an export target writes the data
// it was handed into the export file (PDF through PDFsharp, other targets as tab-separated text)
// and, when asked to, mails that file over SMTP. Printer, preview and the designer are a host
// program's screens: the stand-in shows none of them; a preview control it is given shows the
// data as text.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.IO;
using System.Net.Mail;
using System.Text;

namespace combit.Reporting
{
    public class ListLabel : Component
    {
        public ListLabel() { }

        public ListLabel(IContainer container) { container?.Add(this); }

        public string LicensingInfo { get; set; } = "";
        public bool CompressStorage { get; set; }
        public object DataSource { get; set; }
        public string DataMember { get; set; } = "";
        public LlAutoMasterMode AutoMasterMode { get; set; }
        public string AutoProjectFile { get; set; } = "";
        public LlProject AutoProjectType { get; set; } = LlProject.List;
        public string AutoDialogTitle { get; set; } = "";
        public bool AutoShowSelectFile { get; set; }
        public Stream AutoProjectStream { get; set; }
        public Stream AutoPrinterSettingsStream { get; set; }
        public bool UseTableSchemaForDesignMode { get; set; }
        public bool UseHardwareCopiesForLabels { get; set; }
        public LlUnits Unit { get; set; }
        public object PhantomSpace { get; set; }
        public object LockNextChar { get; set; }
        public int MaxRTFVersion { get; set; }
        public int EMFResolution { get; set; }
        public bool DrilldownAvailable { get; set; }
        public object FileRepository { get; set; }
        public int GenericMaximumRecordCount { get; set; } = -1;
        public DataBindingMode DataBindingMode { get; set; }
        public bool Printerless { get; set; }
        public LlDebug Debug { get; set; }
        public ListLabelPreviewControl PreviewControl { get; set; }
        public ExportOptionCollection ExportOptions { get; } = new ExportOptionCollection();
        public FieldCollection Fields { get; } = new FieldCollection();
        public LlCore Core { get; } = new LlCore();

        // The designer is a host program: the stand-in only makes sure the project file exists.
        public void Design()
        {
            if (!string.IsNullOrEmpty(AutoProjectFile) && !File.Exists(AutoProjectFile))
            {
                string dir = Path.GetDirectoryName(AutoProjectFile);
                if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);
                File.WriteAllText(AutoProjectFile, "UserData=" + Environment.NewLine, Encoding.UTF8);
            }
        }

        /// <summary>
        /// The parameterless Print in this stub always takes the export branch with the Auto
        /// settings, so it writes nothing unless Export.File or a TTY destination is set, whereas
        /// List &amp; Label prints the AutoProjectFile project.
        /// </summary>
        public void Print() { Print(AutoProjectType, AutoProjectFile, AutoShowSelectFile, LlPrintMode.Export, LlBoxType.EmptyWait, AutoDialogTitle, false, Path.GetTempPath()); }

        public void Print(LlProject projectType, string projectFile, bool showFileSelect, LlPrintMode printMode,
                          LlBoxType boxType, string dialogTitle, bool showPrintOptions, string tempPath)
        {
            // LlPrintMode.Printer is 0, so a printer job lands here just like a preview job: this
            // stub sends it to no printer and only hands the data as text to a PreviewControl, if
            // one is set.
            if ((printMode & LlPrintMode.Export) == 0)
            {
                if (PreviewControl != null) PreviewControl.ShowReport(ReportText(SourceTables()));
                return;
            }
            string target = ExportOptions["Export.Target"].ToUpperInvariant();
            string file;
            if (target == "TTY")
                file = ExportOptions["TTY.Destination"];
            else
            {
                file = ExportOptions["Export.File"];
                if (file == "") return; // PRV and other targets without a file: nothing to keep.
                file = Path.Combine(ExportOptions["Export.Path"] == "" ? tempPath : ExportOptions["Export.Path"], file);
            }
            if (string.IsNullOrEmpty(file)) return;
            string dir = Path.GetDirectoryName(file);
            if (!string.IsNullOrEmpty(dir)) Directory.CreateDirectory(dir);

            List<DataTable> tables = SourceTables();
            string title = Path.GetFileNameWithoutExtension(projectFile ?? "");
            if (target == "PDF")
                ReportPdf.Write(file, title, tables, Fields.Values);
            else
                File.WriteAllText(file, ReportText(tables), Encoding.UTF8);

            if (ExportOptions["Export.SendAsMail"] == "1" && ExportOptions["Export.Mail.Provider"].ToUpperInvariant() == "SMTP")
                Mail(file);
        }

        // The tables the data source stands for: a DataSet's member table and the tables its
        // relations lead to from there (a report's master and detail data), a DataTable, a
        // DataView, or a list of objects read through their properties.
        private List<DataTable> SourceTables()
        {
            var tables = new List<DataTable>();
            if (DataSource is DataSet ds)
            {
                if (ds.Tables.Count > 0)
                    tables.Add(DataMember != "" && ds.Tables.Contains(DataMember) ? ds.Tables[DataMember] : ds.Tables[0]);
                for (int i = 0; i < tables.Count; i++)
                    foreach (DataRelation relation in tables[i].ChildRelations)
                        if (!tables.Contains(relation.ChildTable)) tables.Add(relation.ChildTable);
            }
            else if (SourceTable() is DataTable table)
                tables.Add(table);
            return tables;
        }

        // A DataTable, a DataView, or a list of objects read through their properties.
        private DataTable SourceTable()
        {
            object source = DataSource;
            if (source is DataTable dt) return dt;
            if (source is DataView dv) return dv.ToTable();
            if (source is IEnumerable list)
            {
                var result = new DataTable();
                foreach (object item in list)
                {
                    PropertyDescriptorCollection props = TypeDescriptor.GetProperties(item);
                    if (result.Columns.Count == 0)
                        foreach (PropertyDescriptor p in props) result.Columns.Add(p.Name);
                    DataRow row = result.NewRow();
                    foreach (PropertyDescriptor p in props) row[p.Name] = p.GetValue(item) ?? DBNull.Value;
                    result.Rows.Add(row);
                }
                return result;
            }
            return null;
        }

        private string ReportText(List<DataTable> tables)
        {
            var sb = new StringBuilder();
            foreach (var f in Fields.Values) sb.Append(f.Key).Append('\t').Append(f.Value).AppendLine();
            foreach (DataTable table in tables)
                ReportText(sb, table);
            return sb.ToString();
        }

        private static void ReportText(StringBuilder sb, DataTable table)
        {
            var cells = new string[table.Columns.Count];
            for (int i = 0; i < cells.Length; i++) cells[i] = table.Columns[i].ColumnName;
            sb.AppendLine(string.Join("\t", cells));
            foreach (DataRow row in table.Rows)
            {
                for (int i = 0; i < cells.Length; i++) cells[i] = Convert.ToString(row[i]);
                sb.AppendLine(string.Join("\t", cells));
            }
        }

        private void Mail(string file)
        {
            using (var message = new MailMessage())
            {
                string sender = ExportOptions["Export.Mail.SMTP.SenderAddress"];
                message.From = new MailAddress(sender, ExportOptions["Export.Mail.SMTP.SenderName"]);
                foreach (string key in new[] { "To", "CC", "BCC" })
                    foreach (string address in ExportOptions["Export.Mail." + key].Split(';', ','))
                    {
                        if (address.Trim() == "") continue;
                        (key == "To" ? message.To : key == "CC" ? message.CC : message.Bcc).Add(address.Trim());
                    }
                message.Subject = ExportOptions["Export.Mail.Subject"];
                message.Body = ExportOptions["Export.Mail.Body"];
                message.Attachments.Add(new Attachment(file));
                int port;
                using (var smtp = new SmtpClient(ExportOptions["Export.Mail.SMTP.ServerAddress"],
                                                 int.TryParse(ExportOptions["Export.Mail.SMTP.ServerPort"], out port) ? port : 25))
                {
                    if (ExportOptions["Export.Mail.SMTP.ServerUser"] != "")
                        smtp.Credentials = new System.Net.NetworkCredential(ExportOptions["Export.Mail.SMTP.ServerUser"], ExportOptions["Export.Mail.SMTP.ServerPassword"]);
                    smtp.Send(message);
                }
            }
        }
    }
}
