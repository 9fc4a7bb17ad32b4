/*
 * Pairs an old tag value with its replacement and a reference text. All three start as empty
 * strings, so the getters return "" rather than null until a setter runs.
 */
namespace VALLARIX
{
    class CTagNatura
    {
        private string vecchioTag = "";

        private string nuovoTag = "";

        private string testoRiferimento = "";

        public string GetVecchioTag()
        {
            return vecchioTag;
        }

        /// <summary>
        /// Stores the argument as given; passing null replaces the empty default, and later reads
        /// then return null.
        /// </summary>
        public void SetVecchioTag(string vecchioTag)
        {
            this.vecchioTag = vecchioTag;
        }

        public string GetNuovoTag()
        {
            return nuovoTag;
        }

        public void SetNuovoTag(string nuovoTag)
        {
            this.nuovoTag = nuovoTag;
        }

        public string GetTestoRiferimento()
        {
            return testoRiferimento;
        }

        public void SetTestoRiferimento(string testoRiferimento)
        {
            this.testoRiferimento = testoRiferimento;
        }
    }
}
