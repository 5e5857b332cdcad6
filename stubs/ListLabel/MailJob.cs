// Stand-in for List & Label's MailJob. It hands a mail to the user's own mail program (MAPI),
// a host program the stand-in does not have: sending is a no-op that keeps the settings.
using System;

namespace combit.Reporting
{
    public class MailJob : IDisposable
    {
        public string Provider { get; set; } = "";
        public string To { get; set; } = "";
        public string CC { get; set; } = "";
        public string BCC { get; set; } = "";
        public string Subject { get; set; } = "";
        public bool ShowDialog { get; set; }

        public void Send() { }

        public void Dispose() { }
    }
}
