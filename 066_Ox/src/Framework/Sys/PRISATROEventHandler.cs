namespace Ox.Framework.Sys
{
    using Ox.Exceptions; 

    //DELEGATE Ox.Framework.Sys.PRISATROEventHandler;
	public delegate void PRISATROEventHandler(object o , PRISATROEventArgs e);
  
}
