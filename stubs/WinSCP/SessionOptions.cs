// Stand-in for WinSCP's SessionOptions: where and as whom a session logs in.
namespace WinSCP
{
    public class SessionOptions
    {
        public Protocol Protocol { get; set; }
        public string HostName { get; set; } = "";
        public int PortNumber { get; set; }
        public string UserName { get; set; } = "";
        public string Password { get; set; } = "";
        public FtpSecure FtpSecure { get; set; }
        public string SshHostKeyFingerprint { get; set; } = "";
    }
}
