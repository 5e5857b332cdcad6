// Stand-in for WinSCP's FtpSecure enumeration.
namespace WinSCP
{
    public enum FtpSecure
    {
        None = 0,
        Implicit = 1,
        Explicit = 3
    }
}
