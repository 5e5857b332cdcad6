// Stand-in for Infragistics.Win.UltraWinGrid.ColumnChooserDialog (Infragistics is not served): a dialog that
// holds an UltraGridColumnChooser.
using System.Windows.Forms;

namespace Infragistics.Win.UltraWinGrid
{
	public class ColumnChooserDialog : Form
	{
		private readonly UltraGridColumnChooser chooser = new UltraGridColumnChooser { Dock = DockStyle.Fill };

		public ColumnChooserDialog(int unused)
		{
			Text = Infragistics.Shared.SR.GetString("ColumnChooserDialogCaption");
			Width = 260;
			Height = 400;
			StartPosition = FormStartPosition.CenterParent;
			Controls.Add(chooser);
			FormClosed += (s, e) => { if (DisposeOnClose == DefaultableBoolean.True) Dispose(); };
		}

		public UltraGridColumnChooser ColumnChooserControl { get { return chooser; } }
		public DefaultableBoolean DisposeOnClose { get; set; }
	}
}
