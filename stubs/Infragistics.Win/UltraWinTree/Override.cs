// Stand-in for Infragistics.Win.UltraWinTree.Override (Infragistics.Win assembly, not served): settings
// of a whole tree or of one node (look, label editing, check boxes, sorting); the owner shows each change.
using System;

namespace Infragistics.Win.UltraWinTree
{
    public class Override
    {
        private Appearance nodeAppearance;
        private DefaultableBoolean labelEdit;
        private NodeStyle nodeStyle;
        private SortType sort;

        internal event EventHandler Changed;

        private void OnChanged()
        {
            Changed?.Invoke(this, EventArgs.Empty);
        }

        public Appearance NodeAppearance
        {
            get
            {
                if (nodeAppearance == null)
                {
                    nodeAppearance = new Appearance();
                    nodeAppearance.PropertyChanged += (s, e) => OnChanged();
                }
                return nodeAppearance;
            }
        }

        public DefaultableBoolean LabelEdit { get { return labelEdit; } set { labelEdit = value; OnChanged(); } }
        public NodeStyle NodeStyle { get { return nodeStyle; } set { nodeStyle = value; OnChanged(); } }
        public SortType Sort { get { return sort; } set { sort = value; OnChanged(); } }
        public AllowAutoDragExpand AllowAutoDragExpand { get; set; }
        public int NodeSpacingBefore { get; set; }
    }
}
