namespace Infragistics.Win.UltraWinGrid
{
	/// <summary>
	/// Holds an operand string that is interpreted as a regular expression or a wildcard pattern.
	/// </summary>
	internal class SpecialOperandClass
	{
		private SpecialOperandType operandType;
		private string val;

		/// <summary>
		/// A null pattern is accepted here and only smoothed over by ToString.
		/// </summary>
		internal SpecialOperandClass(SpecialOperandType operandType, string val)
		{
			this.val = val;
			this.operandType = operandType;
		}

		internal SpecialOperandType OperandType
		{
			get
			{
				return this.operandType;
			}
		}

		public override string ToString()
		{
			// A null pattern reads as an empty string, so callers never get null back.
			if (this.val == null)
			{
				return string.Empty;
			}

			return this.val;
		}

		internal enum SpecialOperandType
		{
			Regex = 0,
			Wildcard = 1,
		}
	}
}
