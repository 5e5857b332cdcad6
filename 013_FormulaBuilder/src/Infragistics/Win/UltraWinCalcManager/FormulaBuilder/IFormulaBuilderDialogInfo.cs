/*
 * Declares the contract a formula builder dialog works through: looking up functions, function
 * categories and references, filling toolbar popup menus and tree controls with them, handling
 * aliases, and compiling a formula string. Functions, reference nodes and references are typed
 * only as Object, so the interface fixes no concrete type for them.
 */
namespace Infragistics.Win.UltraWinCalcManager.FormulaBuilder
{
	#region Using Directives

	using System;
	using Infragistics.Win.UltraWinToolbars;
	using Infragistics.Win.UltraWinTree;
	using Infragistics.Win.CalcEngine;

	#endregion Using Directives

	internal interface IFormulaBuilderDialogInfo
	{
		void AddFunctionMenus(PopupMenuTool categoryMenu , Object[] functions);
		void AddFunctionNodes(UltraTreeNode categoryNode , Object[] functions);
		void AddOperandMenuItem(PopupMenuTool parentMenu , Object refNode , Object reference);
		/// <summary>
		/// This overload adds the operand at the top level of the tree itself, while the next one
		/// adds it beneath an existing node.
		/// </summary>
		void AddOperandNode(UltraTree tree , Object refNode , Object reference);
		void AddOperandNode(UltraTreeNode parentNode , Object refNode , Object reference);
		
		AliasManager AliasManager { get; }

		string CompileFormula(string formula, bool suppressSyntaxErrorEvent);
		string Formula { get; }
		Object FormulaDialogReferenceNode { get; }
		IFormulaProvider FormulaProvider { get; }
		System.Object FormulaProviderReference { get; }
		string GetAbsoluteName(Object reference);
		/// <summary>
		/// The per-function queries below take a function as a plain Object and return its name,
		/// description, help link, argument lists or argument counts.
		/// </summary>
		Object[] GetAllFunctions();
		String[] GetFunctionArgList(Object function);
		String[] GetFunctionArgDescriptors(Object function);
		String GetFunctionDescription(Object function);
		String GetFunctionHelpUrl(Object function);
		Int32 GetFunctionMaxArgs(Object function);
		Int32 GetFunctionMinArgs(Object function);
		String GetFunctionName(Object function);
		Object[] GetFunctions(String category);
		string GetReferenceDisplayName(Object refNode);
		Object[] GetReferenceTree();
		Object[] GetUnassignedFunctions();
		String[] GetUniqueFunctionCategories();
		void InitializeAliasManager();
		void PopulateFunctionsMenu(PopupMenuTool menu);
		void PopulateFunctionsTree(UltraTree tree);
		void PopulateOperandsMenu(PopupMenuTool menu);
		void PopulateOperandsTree(UltraTree tree);
		bool ShowHelpLinks { get;}
		
	}

}
