// Stand-in for Infragistics.Win.Appearance (Infragistics.Win assembly, not served): a named appearance.
namespace Infragistics.Win
{
    public class Appearance : AppearanceBase
    {
        public Appearance()
        {
        }

        public Appearance(string key)
        {
            Key = key;
        }

        public string Key { get; set; }
    }
}
