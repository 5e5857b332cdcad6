// Stand-in for Outlook's mail item interface (the members the callers use).
namespace Microsoft.Office.Interop.Outlook
{
    public interface _MailItem
    {
        string Subject { get; set; }
        string Body { get; set; }
        string To { get; set; }
        string CC { get; set; }
        string BCC { get; set; }
        Attachments Attachments { get; }
        void Display(object Modal = null);
    }
}
