/*
 * An Exception subclass with no added members; its three constructors forward message and inner
 * exception to the base.
 */
using EvreRex;
using System;



namespace EvreRex.MessageBox {
    public class NativeException : Exception {
        public NativeException(string sMessage) : base(sMessage) {}

        public NativeException(string sMessage, Exception innerException)
            : base(sMessage, innerException) {}

        public NativeException() {}
    }
}
