namespace Ox.Framework.Sys
{
    //DELEGATE Ox.Framework.Sys.PRISATROEventEmptyHandler;
    //DELEGATE Ox.Framework.Sys.PRISATROEventGParamHandler<T>;
    //TEMPLATE <T>;

    /// <summary>
    /// Delegué d'évènement avec le type universel.
    /// </summary>
    public delegate void PRISATROEventEmptyHandler();
    /// <summary>
    /// This delegate takes a single typed argument instead of a sender and event arguments.
    /// </summary>
    public delegate void PRISATROEventGParamHandler<T>(T param);

    //DELEGATE Ox.Framework.Sys.PRISATROEventEmptyHandler<T>;
    //DELEGATE Ox.Framework.Sys.PRISATROEventGSenderHandle<Param>;
    //DELEGATE Ox.Framework.Sys.PRISATROEventSenderHandler;
    //DELEGATE Ox.Framework.Sys.ITCGEventSenderHandler<T>;
    //DELEGATE Ox.Framework.Sys.ITCGEventTypeSenderHandle<T,Param>;
    //TEMPLATE <T>;
    //TEMPLATE <T,Param>;

	/// <summary>
	/// Delegué.
	/// </summary>
	public delegate T PRISATROEventEmptyHandler<T>();
	/// <summary>
	/// The Param type is the sender. The versions returning T act as factories keyed on the sender.
	/// </summary>
	public delegate void PRISATROEventGSenderHandle<Param>(Param sender);
	public delegate void PRISATROEventSenderHandler(object sender);
	public delegate  T ITCGEventSenderHandler<T>(object sender);
	public delegate T ITCGEventTypeSenderHandle<T,Param>(Param sender);
}
