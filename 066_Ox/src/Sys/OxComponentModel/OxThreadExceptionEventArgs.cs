/*
 * Adapts a ThreadExceptionEventArgs to IOxThreadExceptionEventArgs and forwards its Exception on
 * each read, so the wrapped args must not be null.
 */
using System;
using System.Threading;

using Ox.Framework.Sys.Utils;


namespace Ox.Sys.OxComponentModel
{     
    [Serializable]
    public sealed class OxThreadExceptionEventArgs : OxObject, IOxThreadExceptionEventArgs
    {
        private ThreadExceptionEventArgs args;
        public OxThreadExceptionEventArgs(ThreadExceptionEventArgs args)
        { 
            this.args = args;
        }
        public Exception Exception {get{return args.Exception;}}
    }
}
