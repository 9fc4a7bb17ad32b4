/*
 * Carries a single nonce string in one settable property.
 */
namespace SOLVEVIO
{
    public class NonceObject
    {
        public string nonce { get; set; }
    }
}
