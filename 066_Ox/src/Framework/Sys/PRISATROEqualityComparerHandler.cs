namespace Ox.Framework.Sys
{
    //DELEGATE Ox.Framework.Sys.PRISATROEqualityComparerHandler;
    //DELEGATE Ox.Framework.Sys.ITCGEqualityComparerHandler<T>;
    //TEMPLATE <T>;

	/// <summary>
	/// Normalisation de la délégation définissant la fonction de comparaison sur IComparer fournissant un ordre de personnalisation de tri.
	/// </summary>
    public delegate bool PRISATROEqualityComparerHandler(object x, object y);
	/// <summary>
	/// This is a typed version of PRISATROEqualityComparerHandler, and it returns true when x equals y.
	/// </summary>
	public delegate bool ITCGEqualityComparerHandler<T>(T x, T y);


}
