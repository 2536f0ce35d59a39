/*
 * Exception type whose three constructors pass an optional message and inner exception unchanged
 * to the base Exception, adding no data of its own.
 */
using System;

namespace EvreRex.Common
{
    public class PngImageLoadException : Exception
    {
        public PngImageLoadException(string sMessage, Exception innerException)
            : base(sMessage, innerException)
        {            
        }
        
        public PngImageLoadException(string sMessage)
            : base(sMessage) 
        {            
        }

        public PngImageLoadException()
            : base()
        {
        }
    }
}
