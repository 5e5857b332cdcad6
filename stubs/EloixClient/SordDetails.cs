// Stand-in for the ELO Sord's detail flags.
namespace EloixClient.IndexServer
{
    public class SordDetails
    {
        public int encryptionSet;
        public int archivingMode;
    }
}
