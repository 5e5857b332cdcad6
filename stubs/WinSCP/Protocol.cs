// Stand-in for WinSCP's Protocol enumeration (the stand-in speaks SFTP only).
namespace WinSCP
{
    public enum Protocol
    {
        Sftp = 0,
        Scp = 1,
        Ftp = 2
    }
}
