/*
 * Event data that carries an operand's name, an untyped context object and the IFormulaProvider,
 * with the Cancel flag inherited from CancelEventArgs for a handler to set.
 */
using Infragistics.Win.CalcEngine;
namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
    public class OperandInitializingEventArgs : System.ComponentModel.CancelEventArgs
    {
        private string operandName;
        /// <summary>
        /// Typed as object, so a handler must cast it to whatever type the raiser passed.
        /// </summary>
        private object operandContext;
        private IFormulaProvider formulaProvider;

        /// <summary>
        /// Every argument is stored unchecked, so any may be null; with getters only, none can
        /// change afterwards.
        /// </summary>
        public OperandInitializingEventArgs(string operandName, object operandContext, IFormulaProvider formulaProvider)
        {
            this.operandName = operandName;
            this.operandContext = operandContext;
            this.formulaProvider = formulaProvider;
        }

        public string OperandName
        {
            get { return operandName; }
        }

        public object OperandContext
        {
            get { return operandContext; }
        }

        public IFormulaProvider FormulaProvider
        {
            get { return formulaProvider; }
        }
    }
}
