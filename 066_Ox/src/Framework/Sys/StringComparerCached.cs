using System;
using System.Globalization;
using Ox.Framework.Sys.Interfaces;


namespace Ox.Framework.Sys
{
	#region Class StringComparerCached
	/// <summary>
	/// Class permettant de construire des StringComparer en y intégrant la gestion des cultures
	/// </summary>
    public static class StringComparerCached
	{

        /// <summary>
        /// The CurrentCulture instances capture the culture once, when the class is first used;
        /// later culture changes are not followed.
        /// </summary>
        static readonly PRISATROInsensitiveStringComparer _InsensitiveStringComparerCurrentCulture = new PRISATROInsensitiveStringComparer(CultureInfo.CurrentCulture);
        static readonly PRISATROInsensitiveStringComparer _InsensitiveStringComparerInvariantCulture = new PRISATROInsensitiveStringComparer();
        static readonly PRISATROStringComparer _StringComparerInvariantCulture = new PRISATROStringComparer(StringComparer.InvariantCulture);
        static readonly PRISATROStringComparer _StringComparerCurrentCulture = new PRISATROStringComparer(StringComparer.Create(CultureInfo.CurrentCulture, false));

        #region GetStringComparer
        /// <summary>
        /// Méthode permettant de récupérer un StringComparer en fonction d'une combinaison 
        /// d'options de comparaison
        /// </summary>
        /// <param name="comparerType">Combinaison d'options : StringIdComparerType.CaseInsensitive pour un comparateur insensible à la casse,
        /// StringIdComparerType.InvariantCulture pour utiliser la culture invariante</param>
        /// <remarks>Attention avant d'utiliser les champs statiques vérifier que l'utilisation des 
        /// cultures et l'insensibilité de casse du comparateur.</remarks>
        /// <returns>StringComparer</returns>
        public static IITCStringComparer GetStringComparer(StringIdComparerType comparerType)
        {
            // Flags test: each option is read on its own, so a value of 0 gives the
            // case-sensitive, current-culture comparer.
            bool isCaseInsensitive = (comparerType & StringIdComparerType.CaseInsensitive) == StringIdComparerType.CaseInsensitive;
            bool isInvariantCulture = (comparerType & StringIdComparerType.InvariantCulture) == StringIdComparerType.InvariantCulture;

          // Example: CaseInsensitive | InvariantCulture returns the shared invariant insensitive
          // comparer. All four results are shared singletons.
          if (isCaseInsensitive)
          {
              if (isInvariantCulture)
              {
                  return _InsensitiveStringComparerInvariantCulture;
              }
              else
              {
                  return _InsensitiveStringComparerCurrentCulture;
              }
          }
          else
          {
              if (isInvariantCulture)
              {
                  return _StringComparerInvariantCulture;
              }
              else
              {
                  return _StringComparerCurrentCulture;
              }
          }
        }
        #endregion


        #region Properties

        public static PRISATROInsensitiveStringComparer InsensitiveStringComparerCurrentCulture
        {
            get { return  _InsensitiveStringComparerCurrentCulture; }
        }

        public static PRISATROInsensitiveStringComparer InsensitiveStringComparerInvariantCulture
        {
            get { return _InsensitiveStringComparerInvariantCulture; }
        }

        public static PRISATROStringComparer StringComparerInvariantCulture
        {
            get { return _StringComparerInvariantCulture; }
        }

        public static PRISATROStringComparer StringComparerCurrentCulture
        {
            get { return _StringComparerCurrentCulture; }
        }
        #endregion
    }
	#endregion
}
