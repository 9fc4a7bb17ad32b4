// Written from the callers in this part (the original file is missing): base object, event
// arguments and data events of the framework.
using System;
using Ox.Framework.Sys.Interfaces;

namespace Ox.Framework.Sys
{
    /// <summary>
    /// Root of every framework object. Objects are passed by reference between application
    /// domains (serializable ones may still be copied by a formatter).
    /// </summary>
    [Serializable]
    public abstract class PRISATROBaseObject : MarshalByRefObject, IITCBaseObject
    {
    }

    /// <summary>Arguments of the framework events.</summary>
    [Serializable]
    public class PRISATROEventArgs : EventArgs
    {
    }

    /// <summary>Arguments of an error event: the message and the exception that caused it.</summary>
    [Serializable]
    public class PRISATROEventErrorsArgs : PRISATROEventArgs
    {
        private readonly string message;
        private readonly Exception e;

        public PRISATROEventErrorsArgs(string message, Exception e)
        {
            this.message = message;
            this.e = e;
        }

        public PRISATROEventErrorsArgs(Exception e)
            : this(e == null ? null : e.Message, e)
        {
        }

        public string Message { get { return message; } }

        public Exception E { get { return e; } }
    }

    /// <summary>A value that was set.</summary>
    public class DataEvent : PRISATROEventArgs
    {
        private readonly object data;

        public DataEvent(object data)
        {
            this.data = data;
        }

        public object Data { get { return data; } }
    }

    /// <summary>A value about to change; setting Cancel keeps the old one.</summary>
    public class DataChangingEvent : PRISATROCancelEventArgs
    {
        private readonly object oldData;
        private readonly object newData;

        public DataChangingEvent(object oldData, object newData)
        {
            this.oldData = oldData;
            this.newData = newData;
        }

        public object OldData { get { return oldData; } }

        public object NewData { get { return newData; } }
    }

    public class DataChangeArgs<A> : PRISATROEventArgs
    {
        private readonly A oldValue;
        private readonly A newValue;

        public DataChangeArgs(A oldValue, A newValue)
        {
            this.oldValue = oldValue;
            this.newValue = newValue;
        }

        public A OldValue { get { return oldValue; } }

        public A NewValue { get { return newValue; } }
    }

    public class DataCancelChangeArgs<A> : DataChangeArgs<A>
    {
        public DataCancelChangeArgs(A oldValue, A newValue)
            : base(oldValue, newValue)
        {
        }

        public bool Cancel { get; set; }
    }
}
