/*
 * Provides hooks for tracing mouse, selection and drag-start events during drag and drop, plus a
 * helper that gathers the call stack whenever the element holding mouse capture changes. Most
 * hooks carry Conditional("DEBUG_OUTPUT_DRAGDROP"), so the compiler drops every call to them
 * unless that symbol is defined where the caller is compiled. The capture helper has no such
 * attribute and runs on every call. Callers pass in the control, selection strategy or message
 * info they are handling, and nothing here keeps state between calls.
 */
using System.Diagnostics;
using System.Windows.Forms;
using Infragistics.Shared.Serialization;


namespace Infragistics.Win
{
    #region DebugOutputDragDrop

    internal class DebugOutputDragDrop
    {

        /// <summary>
        /// Because of Conditional, the arguments at a call site are not even evaluated when the
        /// symbol is undefined, so callers may pass values that are costly to build.
        /// </summary>
        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        private static void OutputMouseEventArgs( MouseEventArgs e ) 
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        private static void OutputMouseMessageInfo( MouseMessageInfo msgInfo ) 
        {
        }


        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void OnMouseDown( UltraControlBase ultraControlBase, MouseEventArgs e )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void OnMouseMove( UltraControlBase ultraControlBase, MouseEventArgs e )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void OnMouseUp( UltraControlBase ultraControlBase, MouseEventArgs e )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void SelectionStrategy_OnMouseMessage( SelectionStrategyBase selectionStrategyBase, Shared.ISelectableItem item, MouseMessageInfo msgInfo )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void SelectionStrategy_DragMove( SelectionStrategyBase selectionStrategyBase, MouseMessageInfo msgInfo )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void SelectionStrategy_OnMouseMove( SelectionStrategyBase selectionStrategyBase, Shared.ISelectableItem item, MouseMessageInfo msgInfo, bool inDragMode )
        {
            // A null item is shown as "(Null)", so ToString is never called on a null reference.
            string itemStr = null != item ? item.ToString( ) : "(Null)";
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void SelectionStrategy_DragStart( object mouseButtons )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void SelectionStrategy_DragStart_After_SelectionManager_OnDragStart( bool okToDrag )
        {
        }

        [Conditional( "DEBUG_OUTPUT_DRAGDROP" )]
        internal static void ControlUIElementBase_ProcessMouseMoveHelper( object sender, MouseEventArgs e )
        {
        }

        internal static void ControlUIElementBase_SetElementWithCapture(Infragistics.Win.UIElement oldElementWithCapture, Infragistics.Win.UIElement newElementWithCapture)
        {
            // Setting capture to the element that already has it is not a change, so no stack is
            // gathered.
            if ( oldElementWithCapture == newElementWithCapture )
                return;
            StackTrace stackTrace = new StackTrace();
            StackFrame[] stackFrames = stackTrace.GetFrames();

            System.Text.StringBuilder callStack = new System.Text.StringBuilder();

            foreach ( StackFrame frame in stackFrames )
            {
                string methodName = frame.GetMethod().Name;

                // Ignore frames for these methods, in order to look at the call stack
                // more easily.
                if ( string.Compare( methodName, 
                    "ControlUIElementBase_SetElementWithCapture", true) != 0 )
                {
                    // The separator goes only between names, so frames A and B give "A, B" with no
                    // leading comma.
                    if ( callStack.Length > 0 )
                        callStack.Append( ", " );

                    callStack.Append( methodName );
                }
            }            
        }

        private static string GetElementString(Infragistics.Win.UIElement element)
        {
            // A null element gives "(NULL)". Any other element gives its ToString text and hash
            // code, such as "SomeElement - 12345", and the hash code helps tell apart elements
            // that share a type.
            if (element == null)
                return "(NULL)";

            return string.Format("{0} - {1}", element.ToString(), element.GetHashCode());
        }
    }

    #endregion // DebugOutputDragDrop
}
