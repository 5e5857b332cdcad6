// Stand-in for an Outlook mail item. Display hands the mail to the user for review: the
// stand-in writes it as an .eml file (with its attachments) into the folder named by the
// environment variable OUTLOOK_STANDIN_DIR, or into an "Outlook" folder in the temp folder.
using System;
using System.IO;
using System.Net.Mail;

namespace Microsoft.Office.Interop.Outlook
{
    public class MailItem : _MailItem
    {
        public string Subject { get; set; } = "";
        public string Body { get; set; } = "";
        public string To { get; set; } = "";
        public string CC { get; set; } = "";
        public string BCC { get; set; } = "";
        public Attachments Attachments { get; } = new Attachments();

        // Where the last Display wrote the mail.
        public string SavedPath { get; private set; } = "";

        public void Display(object Modal = null)
        {
            string dir = Environment.GetEnvironmentVariable("OUTLOOK_STANDIN_DIR");
            if (string.IsNullOrEmpty(dir)) dir = Path.Combine(Path.GetTempPath(), "Outlook");
            Directory.CreateDirectory(dir);
            using (var message = new MailMessage { From = new MailAddress("outlook@localhost"), Subject = Subject ?? "", Body = Body ?? "" })
            {
                foreach (string address in (To ?? "").Split(';', ',')) if (address.Trim() != "") message.To.Add(address.Trim());
                foreach (string address in (CC ?? "").Split(';', ',')) if (address.Trim() != "") message.CC.Add(address.Trim());
                foreach (string address in (BCC ?? "").Split(';', ',')) if (address.Trim() != "") message.Bcc.Add(address.Trim());
                foreach (Attachment a in Attachments.Items)
                    message.Attachments.Add(new System.Net.Mail.Attachment(a.PathName) { Name = a.DisplayName });
                var before = Directory.GetFiles(dir, "*.eml");
                using (var client = new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = dir })
                    client.Send(message);
                foreach (string f in Directory.GetFiles(dir, "*.eml"))
                    if (Array.IndexOf(before, f) < 0) SavedPath = f;
            }
        }
    }
}
