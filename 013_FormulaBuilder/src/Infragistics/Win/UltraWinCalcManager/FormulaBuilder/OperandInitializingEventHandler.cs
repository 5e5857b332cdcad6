/*
 * Declares the void handler signature, taking a sender and OperandInitializingEventArgs, for an
 * operand-initializing event.
 */
#region Using directives


#endregion Using directives

namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
	#region OperandInitializingEventHandler

	public delegate void OperandInitializingEventHandler(object sender, OperandInitializingEventArgs e);

	#endregion OperandInitializingEventHandler

}
