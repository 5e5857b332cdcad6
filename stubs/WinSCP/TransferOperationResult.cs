// Stand-in for WinSCP's TransferOperationResult: whether the transfer worked and why not.
using System;

namespace WinSCP
{
    public class TransferOperationResult
    {
        internal TransferOperationResult(Exception failure) { Failure = failure; }

        public bool IsSuccess => Failure == null;

        public Exception Failure { get; }

        public void Check()
        {
            if (Failure != null) throw Failure;
        }
    }
}
