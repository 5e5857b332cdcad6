// Stand-in for List & Label's LlPrintMode flags (values the callers name; callers add them).
using System;

namespace combit.Reporting
{
    [Flags]
    public enum LlPrintMode
    {
        Printer = 0,
        Export = 1,
        Preview = 2,
        DisplayPreview = 4,
        NoCancelDialog = 8,
        DisplayModalDialog = 16
    }
}
