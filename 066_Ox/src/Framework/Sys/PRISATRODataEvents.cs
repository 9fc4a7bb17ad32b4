/*
 * Event delegates that each take a sender object and one argument object; the change and
 * cancel-change handlers are generic over A.
 */
namespace Ox.Framework.Sys
{
    //DELEGATE Ox.Framework.Sys.DataEventHandler;
    //DELEGATE Ox.Framework.Sys.DataChangeHandler<A>;
    //DELEGATE Ox.Framework.Sys.DataCancelChangeHandler<A>;
    //DELEGATE Ox.Framework.Sys.DataChangingEventHandler;
    
    public delegate void DataEventHandler(object o, DataEvent e);
    public delegate void DataChangeHandler<A>(object o, DataChangeArgs<A> arg);
    public delegate void DataCancelChangeHandler<A>(object o, DataCancelChangeArgs<A> arg);
    public delegate void DataChangingEventHandler(object o, DataChangingEvent e);
}
