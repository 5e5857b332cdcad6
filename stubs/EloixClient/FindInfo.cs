// Stand-in for the ELO FindInfo: what findFirstSords looks for.
namespace EloixClient.IndexServer
{
    public class FindInfo
    {
        public FindByIndex findByIndex;
        public FindChildren findChildren;
    }
}
