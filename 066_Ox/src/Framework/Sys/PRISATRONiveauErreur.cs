/*
 * Negative level codes: Critique -100001 down to Trace -100008, so Critique is numerically
 * highest.
 */
namespace Ox.Framework.Sys
{
    //ENUM Ox.Framework.Sys.PRISATRONiveauErreur;
	public enum PRISATRONiveauErreur
	 {
		ne_Critique = -100000-1,
		ne_Error = -100000-2, 
		ne_Warning = -100000-4,
		ne_Idle = -100000-6,
		ne_Trace  = -100000-8,
	 }
}
