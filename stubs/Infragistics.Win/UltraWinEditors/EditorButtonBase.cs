// Stand-in for Infragistics.Win.UltraWinEditors.EditorButtonBase (Infragistics.Win assembly, not served):
// a button beside an editor's text, known by its Key.
namespace Infragistics.Win.UltraWinEditors
{
    public abstract class EditorButtonBase
    {
        private Appearance appearance;

        public string Key { get; set; }
        public object Tag { get; set; }
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public int Width { get; set; }

        public Appearance Appearance
        {
            get { return appearance ?? (appearance = new Appearance()); }
            set { appearance = value; }
        }
    }
}
