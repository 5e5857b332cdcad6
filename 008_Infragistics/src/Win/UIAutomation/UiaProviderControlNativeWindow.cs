#region Using directives

using System;
using System.Windows.Automation.Provider;
using System.Security.Permissions;
using System.Windows.Forms;

#endregion // Using directives

namespace Infragistics.Win.UIAutomation
{
	#region UiaProviderControlNativeWindow

	/// <summary>
	/// Subclasses the provider control's window to answer UI Automation WM_GETOBJECT requests with
	/// the control's own provider.
	/// </summary>
	[SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.UnmanagedCode)]
	[SecurityPermission(SecurityAction.InheritanceDemand, Flags = SecurityPermissionFlag.UnmanagedCode)]
	internal class UiaProviderControlNativeWindow : NativeWindow
	{

		IProvideUIAutomation uiaProvider;

		public UiaProviderControlNativeWindow(IProvideUIAutomation uiaProvider)
		{
			this.uiaProvider = uiaProvider;
			// The provider must itself be a Control; otherwise control is null and the next line
			// throws.
			Control control = Control as Control;
			// When the handle does not exist yet, hooking happens on HandleCreated so that no
			// window is missed; a recreated handle is hooked there again.
			if (control.IsHandleCreated)
				this.AssignHandle(control.Handle);
			control.HandleCreated += new EventHandler(control_HandleCreated);
		}

		private Control Control
		{
			get { return uiaProvider as Control; }
		}

		private const int WM_GETOBJECT = 0x003D;

		protected override void WndProc(ref Message msg)
		{
			switch (msg.Msg)
			{
				case WM_GETOBJECT:
					// Only the UIA root object id is answered here. All other WM_GETOBJECT
					// requests, such as MSAA, go to the default handler.
					if (msg.LParam.ToInt64() == UnsafeNativeMethods.UiaRootObjectId && uiaProvider.UIAutomationProvider != null)
					{
						//	As per Microsoft:
						//	In practice, the provider should access the UI Automation tree to force creation of the necessary Automation objects that comprise the fragment. 
						//	This is typically beneficial because it improves overall performance of the system for the duration of an automation client 
						//	accessing the fragment, and because it avoids race conditions that lead to "provider refused request" exceptions. 
						//	For this reason, the WM_GETOBJECT handler in active UI Automation providers should always precede the call to UiaReturnRawElementProvider 
						//	with code that makes a minimal query of the relevant UI Automation tree structures to ensure that the cache request is honored.

						//  I.E. NEED TO Minimal query the cache.
						Utilities.VerifyAutomationCache();

						msg.Result = AutomationInteropProvider.ReturnRawElementProvider(msg.HWnd, msg.WParam, msg.LParam, (IRawElementProviderSimple)uiaProvider.UIAutomationProvider);
						return;
					}
					break;
			}
			base.WndProc(ref msg);
		}

		void control_HandleCreated(object sender, EventArgs e)
		{
			this.AssignHandle(Control.Handle);
		}
	}
	#endregion //UiaProviderControlNativeWindow
}
