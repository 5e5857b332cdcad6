/*
 * Converts pixel values between the 96-DPI baseline and the DPI that a control or screen actually
 * uses, and hooks native window messages so that controls hear about DPI changes. A one-time lazy
 * initialization reads the process DPI awareness. It combines that with a settable maximum to
 * resolve the effective mode. Every conversion consults that mode to pick a fixed 96, the system
 * DPI, or the DPI of the monitor under a top-level form. A single lazily created instance tracks
 * per-control subclassers: when a subclassed control's handle is destroyed, the control waits for
 * its next handle and is subclassed again. A per-thread proxy map lets a control be measured as if
 * it were placed under another control's window.
 */
using System;
using System.Drawing;
using System.Windows.Forms;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.Configuration;
using System.Security;
using System.Security.Permissions;

namespace Infragistics.Win
{
    public class DpiUtilities
    {
        /// <summary>
        /// Created on demand by Instance, it owns the subclass and pending lists that the control
        /// event handlers share.
        /// </summary>
        private static DpiUtilities instance;

        /// <summary>
        /// Maps each control to the wrapper attached to its current handle; the entry is dropped
        /// when that handle is destroyed or the control is disposed.
        /// </summary>
        private Dictionary<Control, DpiUtilitiesNativeWindow> subclassList;
        /// <summary>
        /// Controls waiting for a new handle so they can be subclassed again; each key and its
        /// value are the same control.
        /// </summary>
        private ListDictionary pendingHandleCreationList;


        /// <summary>
        /// Stored once by InitializeDpiHelper and combined with the maximum awareness in
        /// DpiAwarenessResolved.
        /// </summary>
        private static NativeWindowMethods.PROCESS_DPI_AWARENESS processDpiAwareness;
        /// <summary>
        /// Fixed when InitializeDpiHelper runs; it stays false in DPI-unaware mode.
        /// </summary>
        private static bool dpiChangedMessageHandlingEnabled;
        private static bool isInitialized;
        /// <summary>
        /// Upper bound on the awareness reported; the process awareness can only lower it.
        /// </summary>
        private static InfragisticsDpiAwareness maxInfragisticsDpiAwareness;

        [ThreadStatic]
        private static Dictionary<Control, Control> dpiControlProxies = null;

        /// <summary>
        /// Because the backing field is per thread, each UI thread lazily gets its own map, so a
        /// proxy registered while measuring on one thread is not seen on another.
        /// </summary>
        private static Dictionary<Control, Control> DpiControlProxies
        {
            get
            {
                if (dpiControlProxies == null)
                    dpiControlProxies = new Dictionary<Control, Control>();
                return dpiControlProxies;
            }
        }

        /// <summary>
        /// Attaches to a control's existing handle and sees its window messages before the
        /// control's own processing.
        /// </summary>
        [SecurityPermission(SecurityAction.LinkDemand, Flags = SecurityPermissionFlag.UnmanagedCode)]
        private sealed class DpiUtilitiesNativeWindow : System.Windows.Forms.NativeWindow
        {
            private System.Windows.Forms.Control control;
            private Queue<Message> queue = new Queue<Message>();

            public DpiUtilitiesNativeWindow(Control control)
            {
                this.control = control;
            }

            /// <summary>
            /// Controls that handle DPI themselves are told to rescale; any other control is only
            /// repainted at the new DPI.
            /// </summary>
            void OnDpiChangedAfterParent()
            {
                UltraControlBase ultraControl = this.control as UltraControlBase;
                if (ultraControl != null)
                    ultraControl.NotifyDpiChanged();
                else
                    this.control.Invalidate();
            }


            /// <summary>
            /// Every message, handled or not, still reaches base.WndProc, so the control's normal
            /// message processing is never skipped.
            /// </summary>
            protected override void WndProc(ref System.Windows.Forms.Message m)
            {
                switch (m.Msg)
                {
                    case NativeWindowMethods.WM_DPICHANGED_AFTERPARENT:
                        this.OnDpiChangedAfterParent();
                        break;

                    case NativeWindowMethods.WM_DPICHANGED:
                        break;
                }

                base.WndProc(ref m);
            }
        }











        /// <summary>
        /// The indexer assignment overwrites an existing entry, so the pending list holds a control
        /// at most once.
        /// </summary>
        private void AddWaitForHandleCreated(Control control)
        {
            control.HandleCreated += new EventHandler(OnControlHandleCreated);
            PendingHandleCreationList[control] = control;
        }

        /// <summary>
        /// Does nothing if the control already has a wrapper. A SecurityException leaves the
        /// control without a wrapper, and HandleDestroyed is subscribed only after AssignHandle
        /// succeeds.
        /// </summary>
        private void CreateSubclasser(Control control)
        {
            DpiUtilitiesNativeWindow subclasser;
            bool subclasserFound = SubclassList.TryGetValue(control, out subclasser);
            if (!subclasserFound)
            {
                try
                {
                    SecurityPermission unmanagedCodePermission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
                    if (Utilities.CanAssert)
                        unmanagedCodePermission.Assert();

                    subclasser = this.CreateSubclasserUnsafe(control);

                    control.HandleDestroyed += new EventHandler(OnControlHandleDestroyed);
                }
                catch (SecurityException)
                {
                }
            }
        }

        /// <summary>
        /// The control is registered before AssignHandle; callers reach this only once the
        /// control's handle exists.
        /// </summary>
        private DpiUtilitiesNativeWindow CreateSubclasserUnsafe(Control control)
        {
            DpiUtilitiesNativeWindow subclasser = new DpiUtilitiesNativeWindow(control);
            SubclassList[control] = subclasser;

            subclasser.AssignHandle(control.Handle);

            return subclasser;
        }

        /// <summary>
        /// Gets the top-level window for the specified control
        /// </summary>
        /// <param name="control">Get the top-level window from this control's UI context.</param>
        static Form FindTopLevelWindow(Control control)
        {
            Form form = Utilities.FindForm(control);

            // A non-top-level form is climbed through MdiParent first, then Owner, so an MDI child
            // resolves to its container. A form with neither yields null, and GetControlDpi then
            // falls back to the system DPI.
            while (form != null && !form.TopLevel)
            {
                if (form.MdiParent != null)
                    form = form.MdiParent;
                else if (form.Owner != null)
                    form = form.Owner;
                else
                    return null;
            }
            return form;
        }


        /// <summary>
        /// Yields the lower of the maximum and the process awareness. For example, a
        /// PerMonitorDpiAware maximum in a system-aware process gives SystemDpiAware. Unknown
        /// values give DpiUnaware. It reads the field directly, so it reflects the process only
        /// after InitializeDpiHelper has run.
        /// </summary>
        public static InfragisticsDpiAwareness DpiAwarenessResolved
        {
            get
            {
                switch(MaxInfragisticsDpiAwareness)
                {
                    case InfragisticsDpiAwareness.DpiUnaware:
                        return InfragisticsDpiAwareness.DpiUnaware;

                    case InfragisticsDpiAwareness.SystemDpiAware:
                        switch (processDpiAwareness)
                        {
                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_DPI_UNAWARE:
                                return InfragisticsDpiAwareness.DpiUnaware;

                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_SYSTEM_DPI_AWARE:
                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_PER_MONITOR_DPI_AWARE:
                                return InfragisticsDpiAwareness.SystemDpiAware;

                            default:
                                return InfragisticsDpiAwareness.DpiUnaware;
                        }

                    case InfragisticsDpiAwareness.PerMonitorDpiAware:
                        switch (processDpiAwareness)
                        {
                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_DPI_UNAWARE:
                                return InfragisticsDpiAwareness.DpiUnaware;

                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_SYSTEM_DPI_AWARE:
                                return InfragisticsDpiAwareness.SystemDpiAware;

                            case NativeWindowMethods.PROCESS_DPI_AWARENESS.PROCESS_PER_MONITOR_DPI_AWARE:
                                return InfragisticsDpiAwareness.PerMonitorDpiAware;

                            default:
                                return InfragisticsDpiAwareness.DpiUnaware;
                        }

                    default:
                        return InfragisticsDpiAwareness.DpiUnaware;
                        
                }
            }
        }

        /// <summary>
        /// Returns only the horizontal effective DPI of the monitor picked for the rectangle; the
        /// vertical value is ignored.
        /// </summary>
        static int GetDpiFromRect(ref Rectangle rect)
        {
            IntPtr monitor = NativeWindowMethods.MonitorFromRectApi(ref rect, 2u);

            uint dpix, dpiy;
            NativeWindowMethods.GetDpiForMonitorApi(monitor, NativeWindowMethods.DpiType.MDT_Effective_DPI, out dpix, out dpiy);

            return (int)dpix;
        }

        /// <summary>
        /// Must run before DpiAwarenessResolved is trusted. The message-handling flag is fixed
        /// here, so changing the maximum awareness later changes the resolved mode but not that
        /// flag.
        /// </summary>
        static void InitializeDpiHelper()
        {
            if (isInitialized)
                return;

            // store the app's DPI awareness, so we can look it up later
            processDpiAwareness = NativeWindowMethods.GetProcessDpiAwarenessApi();

            switch (DpiAwarenessResolved)
            {
                case InfragisticsDpiAwareness.DpiUnaware:
                    dpiChangedMessageHandlingEnabled = false;
                    break;

                case InfragisticsDpiAwareness.SystemDpiAware:
                case InfragisticsDpiAwareness.PerMonitorDpiAware:
					// A missing, empty or non-boolean setting leaves disable false, so handling is
					// on unless the config explicitly says true.
					bool disable = false;
					GetAppConfigSettingAsBool("DisableDpiChangedMessageHandling", out disable);
					if (!disable)
						dpiChangedMessageHandlingEnabled = true;

					break;

                default:
                    dpiChangedMessageHandlingEnabled = false;
                    break;
            }

            isInitialized = true;
        }

        /// <summary>
        /// Removing a handler that was never added has no effect, so this is harmless for controls
        /// that were not pending.
        /// </summary>
        void RemoveWaitForHandleCreated(Control control)
        {
            control.HandleCreated -= new EventHandler(OnControlHandleCreated);
            if (this.PendingHandleCreationList.Contains(control))
                this.PendingHandleCreationList.Remove(control);
        }

		/// <summary>
		/// Returns false only when the section is absent; a missing key still returns true, with a
		/// null result.
		/// </summary>
		private static bool GetAppConfigSetting(string configurationSettingName, out string result)
		{
			NameValueCollection appConfigSection = ConfigurationManager.GetSection("System.Windows.Forms.ApplicationConfigurationSection") as NameValueCollection;
			if (appConfigSection == null)
			{
				result = null;
				return false;
			}
			result = appConfigSection[configurationSettingName];
			return true;
		}

		/// <summary>
		/// The return value only says whether parsing succeeded. A null or unparsable string leaves
		/// result false.
		/// </summary>
		private static bool GetAppConfigSettingAsBool(string configurationSettingName, out bool result)
		{
			string resultString;
			DpiUtilities.GetAppConfigSetting(configurationSettingName, out resultString);

			return bool.TryParse(resultString, out result);
		}

        /// <summary>
        /// For the duration of the call, GetControlDpi resolves this control through the proxy's
        /// top-level window, so NotifyDpiChanged resizes the control for the proxy's monitor before
        /// Size is read. The finally block removes the mapping even if the notification throws.
        /// </summary>
        internal static Size GetScaledProxySize(Control control, Control proxyControl)
        {
            AddDpiControlProxy(control, proxyControl);

            try
            {
                UltraControlBase ubc = control as UltraControlBase;
                if (ubc != null)
                    ubc.NotifyDpiChanged();

                return control.Size;
            }
            finally
            {
                RemoveDpiControlProxy(control);
            }
        }

        static void AddDpiControlProxy(Control control, Control proxyControl)
        {
            DpiControlProxies[control] = proxyControl;
        }

        static void RemoveDpiControlProxy(Control control)
        {
            DpiControlProxies.Remove(control);
        }

        /// <summary>
        /// Controls without a handle are skipped here; the unmanaged-code assert covers
        /// subclassing, and a SecurityException is ignored.
        /// </summary>
        internal static void VerifyNativeWindowWasCreated(Control control)
        {
            if (!control.IsHandleCreated)
            {
                return;
            }

            try
            {
                SecurityPermission unmanagedCodePermission = new SecurityPermission(SecurityPermissionFlag.UnmanagedCode);
                if (Utilities.CanAssert)
                    unmanagedCodePermission.Assert();

                Instance.CreateSubclasser(control);

                control.Disposed += new EventHandler(Instance.OnControlDisposed);
            }
            catch (SecurityException)
            {
            }
        }

        /// <summary>
        /// Example: per-monitor mode with the form on a 144-DPI monitor gives 144. The system
        /// fallback rounds up, so 120.4 gives 121.
        /// </summary>
        public static int GetControlDpi(Control control)
        {
            InitializeDpiHelper();

            switch (DpiAwarenessResolved)
            {
                case InfragisticsDpiAwareness.DpiUnaware:
                    {
                        return 96;
                    }

                case InfragisticsDpiAwareness.SystemDpiAware:
                    {
                        return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
                    }
                case InfragisticsDpiAwareness.PerMonitorDpiAware:
                    {
                        Control proxyControl;
                        // A proxy registered by GetScaledProxySize takes the control's place, so
                        // the monitor is the one under the proxy's form.
                        bool proxyFound = DpiControlProxies.TryGetValue(control, out proxyControl);
                        if (proxyFound)
                            control = proxyControl;

                        Form parentForm = FindTopLevelWindow(control);
                        if (parentForm != null)
                        {
                            Rectangle formBounds = parentForm.Bounds;
                            return GetDpiFromRect(ref formBounds);
                        }
                        return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
                    }
                default:
                    return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
            }
        }

        /// <summary>
        /// Example: 144 DPI gives 1.5, and 120 DPI gives 1.25.
        /// </summary>
        public static float GetControlDpiScalingFactor(Control control)
        {
            InitializeDpiHelper();

            int dpi = GetControlDpi(control);
            return dpi / 96.0f;
        }

        /// <summary>
        /// Example: a control on a 144-DPI monitor with a 96-DPI system gives 1.5 / 1.0 = 1.5; in
        /// DPI-unaware mode both factors are 1.
        /// </summary>
        public static float GetControlDpiScalingFactorRelativeToSystemDpi(Control control)
        {
            InitializeDpiHelper();

            float res = GetControlDpiScalingFactor(control);

            float sysFactor = GetSystemScaleFactor();
            res = res / sysFactor;

            return res;
        }

        /// <summary>
        /// Only per-monitor mode looks at the screen; the other modes ignore it.
        /// </summary>
        public static int GetScreenDpi(Screen screen)
        {
            InitializeDpiHelper();

            switch (DpiAwarenessResolved)
            {
                case InfragisticsDpiAwareness.DpiUnaware:
                    {
                        return 96;
                    }

                case InfragisticsDpiAwareness.SystemDpiAware:
                    {
                        return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
                    }

                case InfragisticsDpiAwareness.PerMonitorDpiAware:
                    {
                        Rectangle screenBounds = screen.Bounds;
                        return GetDpiFromRect(ref screenBounds);
                    }

                default:
                    return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
            }
        }

        /// <summary>
        /// Per-monitor mode still returns the system DPI, not the DPI of any monitor.
        /// </summary>
        public static int GetSystemDpi()
        {
            InitializeDpiHelper();

            switch (DpiAwarenessResolved)
            {
                case InfragisticsDpiAwareness.DpiUnaware:
                    return 96;

                case InfragisticsDpiAwareness.SystemDpiAware:
                case InfragisticsDpiAwareness.PerMonitorDpiAware:
                    return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);

                default:
                    return (int)Math.Ceiling(DrawUtility.ScreenDpi.Width);
            }
        }

        public static float GetSystemScaleFactor()
        {
            InitializeDpiHelper();

            int dpi = GetSystemDpi();
            return dpi / 96.0f;
        }

        /// <summary>
        /// A null control returns the value unscaled. The float overload already returns a whole
        /// number, with .5 rounded to even (10 at 1.25 gives 12), so the ceiling does not change
        /// it.
        /// </summary>
        public static int ConvertToScaledDpi(Control control, int dpiUnawareValue)
        {
            InitializeDpiHelper();

            if (control == null)
            {
                return dpiUnawareValue;
            }

            float dpiRes = DpiUtilities.ConvertToScaledDpi(control, (float)dpiUnawareValue);
            return (int)Math.Ceiling(dpiRes);
        }

        public static float ConvertToScaledDpi(Control control, float dpiUnawareValue)
        {
            InitializeDpiHelper();

            if (control == null)
            {
                return dpiUnawareValue;
            }

            float scalingFactor = DpiUtilities.GetControlDpiScalingFactor(control);
            // The product is rounded to a whole number before it is returned as float.
            return (int)Math.Round(scalingFactor * dpiUnawareValue);
        }

        public static Size ConvertToScaledDpi(Control control, Size dpiUnawareSize)
        {
            InitializeDpiHelper();

            if (control == null)
                return dpiUnawareSize;

            float scalingFactor = DpiUtilities.GetControlDpiScalingFactor(control);
            // A factor of exactly 1 returns the size untouched. Otherwise each side is rounded,
            // for example 20x30 at 1.25 gives 25x37.5, which becomes 25x38.
            if (scalingFactor == 1)
                return dpiUnawareSize;
            SizeF newSize = new SizeF(dpiUnawareSize.Width * scalingFactor, dpiUnawareSize.Height * scalingFactor);
            return Size.Round(newSize);
        }

        /// <summary>
        /// Initialization happens inside the factor call. Example: 5 at a relative factor of 2.5
        /// gives 12.5, which rounds up to 13.
        /// </summary>
        public static int ConvertToScaledDpiRelativeToSystemDpi(Control control, int dpiUnawareValue)
        {
            float scalingFactor = DpiUtilities.GetControlDpiScalingFactorRelativeToSystemDpi(control);
            var resF = scalingFactor * dpiUnawareValue;
            return (int)Math.Ceiling(resF);
        }

        /// <summary>
        /// Unlike the int overload, the product is returned without rounding.
        /// </summary>
        public static float ConvertToScaledDpiRelativeToSystemDpi(Control control, float dpiUnawareValue)
        {
            float scalingFactor = DpiUtilities.GetControlDpiScalingFactorRelativeToSystemDpi(control);
            var resF = scalingFactor * dpiUnawareValue;
            return resF;
        }

        /// <summary>
        /// Divides and rounds up, so 25 at 1.5 gives 16.67, which becomes 17.
        /// </summary>
        public static int ConvertToUnscaledDpi(Control control, int dpiAwareValue)
        {
            InitializeDpiHelper();

            if (control == null)
                return dpiAwareValue;

            float scalingFactor = DpiUtilities.GetControlDpiScalingFactor(control);
            return (int)Math.Ceiling(dpiAwareValue / scalingFactor);
        }

        /// <summary>
        /// Both sides round up, so 25x38 at 1.5 gives 16.67x25.33, which becomes 17x26.
        /// </summary>
        public static Size ConvertToUnscaledDpi(Control control, Size dpiAwareSize)
        {
            InitializeDpiHelper();

            if (control == null)
                return dpiAwareSize;

            float scalingFactor = DpiUtilities.GetControlDpiScalingFactor(control);
            if (scalingFactor == 1)
                return dpiAwareSize;
            SizeF newSize = new SizeF(dpiAwareSize.Width / scalingFactor, dpiAwareSize.Height / scalingFactor);
            return Size.Ceiling(newSize);
        }










        /// <summary>
        /// The lists and handlers belong to an instance; the static members only ever use the one
        /// returned by Instance.
        /// </summary>
        public DpiUtilities()
        {
        }

        /// <summary>
        /// Built on first use; every subclassing path reached from the static members goes through
        /// it.
        /// </summary>
        private static DpiUtilities Instance
        {
            get
            {
                if (instance == null)
                    instance = new DpiUtilities();

                return instance;
            }
        }

        private ListDictionary PendingHandleCreationList
        {
            get
            {
                if (this.pendingHandleCreationList == null)
                    this.pendingHandleCreationList = new ListDictionary();
                return this.pendingHandleCreationList;
            }
        }

        private Dictionary<Control, DpiUtilitiesNativeWindow> SubclassList
        {
            get
            {
                if (this.subclassList == null)
                    this.subclassList = new Dictionary<Control, DpiUtilitiesNativeWindow>();
                return this.subclassList;
            }
        }










        
        /// <summary>
        /// Drops every reference and handler for the control, so the lists stop holding it after
        /// disposal.
        /// </summary>
        private void OnControlDisposed(object sender, EventArgs e)
        {
            Control targetControl = sender as Control;
            if (targetControl == null)
                return;

            this.RemoveWaitForHandleCreated(targetControl);

            this.SubclassList.Remove(targetControl);

            targetControl.Disposed -= new EventHandler(this.OnControlDisposed);

            targetControl.HandleDestroyed -= new EventHandler(this.OnControlHandleDestroyed);
        }

        /// <summary>
        /// A new handle has arrived, so the control leaves the pending list and gets a wrapper for
        /// that handle.
        /// </summary>
        private void OnControlHandleCreated(object sender, EventArgs e)
        {
            this.RemoveWaitForHandleCreated(sender as Control);
            this.CreateSubclasser(sender as Control);
        }

        private void OnControlHandleDestroyed(object sender, EventArgs e)
        {
            Control targetControl = sender as Control;
            if (targetControl == null)
                return;

            // remove subclasser - we will need to add it again when the control is re-created.
            this.SubclassList.Remove(targetControl);
            targetControl.HandleDestroyed -= new EventHandler(this.OnControlHandleDestroyed);
            this.SubclassList.Remove(targetControl);

            // The HandleCreated subscription is what lets CreateSubclasser run again for the next
            // handle, and that call adds HandleDestroyed back.
            this.AddWaitForHandleCreated(targetControl);
        }


        /// <summary>
        /// Unlike reading the field, this forces initialization first.
        /// </summary>
        static NativeWindowMethods.PROCESS_DPI_AWARENESS ProcessDpiAwareness
        {
            get
            {
                InitializeDpiHelper();
                return processDpiAwareness;
            }
        }

        /// <summary>
        /// Callers get a value fixed at initialization, which is driven by the resolved awareness
        /// and the config setting.
        /// </summary>
        internal static bool DpiChangedMessageHandlingEnabled
        {
            get
            {
                InitializeDpiHelper();
                return dpiChangedMessageHandlingEnabled;
            }
        }

        /// <summary>
        /// Set this before the first DPI query; later changes affect the resolved mode but not
        /// whether DPI-changed messages are handled.
        /// </summary>
        public static InfragisticsDpiAwareness MaxInfragisticsDpiAwareness
        {
            get { return maxInfragisticsDpiAwareness; }
            set { maxInfragisticsDpiAwareness = value; }
        }
    }
}
