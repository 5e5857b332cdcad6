/*
 * Event data that carries an UltraCalcFunction and its IFormulaProvider, with the Cancel flag
 * inherited from CancelEventArgs for a handler to set.
 */
using Infragistics.Win.CalcEngine;
namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
    public class FunctionInitializingEventArgs : System.ComponentModel.CancelEventArgs
    {
        private UltraCalcFunction function;
        private IFormulaProvider formulaProvider;

        /// <summary>
        /// Both arguments are stored as given with no null check; with getters only, they stay
        /// fixed after construction.
        /// </summary>
        public FunctionInitializingEventArgs(UltraCalcFunction function, IFormulaProvider formulaProvider)
        {
            this.function = function;
            this.formulaProvider = formulaProvider;
        }

        public UltraCalcFunction Function
        {
            get { return function; }
        }

        public IFormulaProvider FormulaProvider
        {
            get { return formulaProvider; }
        }
    }
}
