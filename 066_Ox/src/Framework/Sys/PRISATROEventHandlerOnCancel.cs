namespace Ox.Framework.Sys 
{
    //DELEGATE Ox.Framework.Sys.PRISATROCancelEventHandler;
    public delegate void PRISATROCancelEventHandler(object o, PRISATROCancelEventArgs e);   
}
