// Stand-in for Infragistics.Win.UltraWinGrid.HeaderBase (Infragistics is not served): the common part of
// column, group and band headers (caption, position, appearance, tool tip).
namespace Infragistics.Win.UltraWinGrid
{
	public abstract class HeaderBase
	{
		private string caption;
		private int visiblePosition;
		private AppearanceBase appearance;
		private string toolTipText;

		public string Caption
		{
			get { return caption ?? DefaultCaption; }
			set { caption = value; Changed(); }
		}

		internal virtual string DefaultCaption { get { return ""; } }

		public virtual int VisiblePosition
		{
			get { return visiblePosition; }
			set { visiblePosition = value; Changed(); }
		}

		public AppearanceBase Appearance
		{
			get { return appearance ?? (appearance = new Appearance()); }
			set { appearance = value; }
		}

		public string ToolTipText
		{
			get { return toolTipText; }
			set { toolTipText = value; Changed(); }
		}

		internal bool HasToolTip { get { return !string.IsNullOrEmpty(toolTipText); } }

		public abstract UltraGridBand Band { get; }
		public virtual UltraGridColumn Column { get { return null; } }
		public object Tag { get; set; }
		public bool Fixed { get; set; }
		public FixedHeaderIndicator FixedHeaderIndicator { get; set; }
		public TextOrientationInfo TextOrientation { get; set; }


		internal virtual void Changed() { }
	}
}
