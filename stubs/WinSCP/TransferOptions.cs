// Stand-in for WinSCP's TransferOptions (no option changes the stand-in's transfer).
namespace WinSCP
{
    public class TransferOptions
    {
    }
}
