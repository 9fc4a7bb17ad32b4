namespace Ox.Framework.Sys
{
    //DELEGATE Ox.Framework.Sys.PRISATROEventErrorsHandler;
	public delegate void PRISATROEventErrorsHandler(object o , PRISATROEventErrorsArgs e);
}
