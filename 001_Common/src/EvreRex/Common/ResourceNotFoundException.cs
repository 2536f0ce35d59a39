/*
 * Carries no state beyond the base Exception: each constructor forwards only the message and inner
 * exception it is given, or nothing for the parameterless one.
 */
using System;

namespace EvreRex.Common
{
    public class ResourceNotFoundException : Exception
    {
        public ResourceNotFoundException(string sMessage, Exception innerException)
            : base(sMessage, innerException)
        {            
        }
        
        public ResourceNotFoundException(string sMessage)
            : base(sMessage) 
        {            
        }

        public ResourceNotFoundException()
            : base()
        {
        }
    }
}
