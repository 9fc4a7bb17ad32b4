/*
 * Reads chart-of-accounts entries (ContoPdcCG) by group and account code and attaches the caller's
 * customer/supplier settings to the result. When customer/supplier handling is on and the
 * account's first two characters match the customer or supplier ledger code, the rest of the
 * account is a party code. That party is loaded through ClienteFornitoreMGBiz, and the ledger's
 * default account is returned carrying it. Otherwise the account is read as given.
 */
namespace SolraDex.Alyante.Biz.CG_TabelleModulo
{
    using System;
    using System.Data.SqlTypes;

    using SolraDex.AlyCE.Biz;
    using SolraDex.AlyCE.Common.Authentication;
    using SolraDex.AlyCE.Services;
    using SolraDex.AlyCE.Shared.Contracts.Biz;
    using SolraDex.AlyCE.Shared.Contracts.DomainModel;
    using SolraDex.AlyCE.Shared.Diagnostics;
    using SolraDex.Alyante.CG_TabelleModulo;
    using SolraDex.Alyante.MG_TabelleModulo.Contracts.Biz;

    public class ContoPdcCGBiz : BaseBiz<ContoPdcCG, ContoPdcCG.ContoPdcCGKey, ContoPdcCGSet>, IContoPdcCGBiz, IContoPDCBizContract
    {
        /// <summary>
        /// The session company code, passed as the company to the customer/supplier read.
        /// </summary>
        private decimal _codiceDitta;

        /// <summary>
        /// Partial constructor
        /// </summary>
        private void PartialConstructor()
        {
            ISession session = FrameworkServices.Session;
            if (session == null)
            {
                string errorMessage = "Cannot instantiate the Biz without a session.";
                throw new MissingMemberException(errorMessage);
            }

            this._codiceDitta = Convert.ToDecimal(session.UserConfiguration.CompanyCode);
        }

        public IContoPDCContract Read(decimal gruppoCg10, string conto, bool gestisciCliFor, string codiceMastroCliente, string codiceMastroFornitore)
        {
            // Codes shorter than ten characters give null without any read; longer codes pass, and
            // everything after the first two characters becomes the party code.
            if (string.IsNullOrEmpty(conto) ||
                conto.Length < 10)
            {
                return null;
            }

            ContoPdcCG.ContoPdcCGKey key = new ContoPdcCG.ContoPdcCGKey();
            key.GruppoCg10 = gruppoCg10;
            string mastroCP = conto.Substring(0, 2);
            bool isMastroCliente = mastroCP == codiceMastroCliente;
            bool isMastroFornitore = mastroCP == codiceMastroFornitore;
            // If both ledger codes are equal, the customer branch wins, because tipoClifor checks
            // isMastroCliente first.
            if (!gestisciCliFor || (!isMastroCliente && !isMastroFornitore))
            {
                key.Conto = conto;
                return this.Read(key, conto, gestisciCliFor, codiceMastroCliente, codiceMastroFornitore, null);
            }

            // For example, conto "0100000123" with customer ledger "01" gives defaultConto
            // "0100000000", subconto "00000123" and codice "123". Party 123 of type 0 is looked
            // up, then account "0100000000" is read with that party attached.
            string defaultConto = mastroCP + string.Join(string.Empty, System.Linq.Enumerable.Repeat('0', 8)); //stringa contenente il mastro + 8 volte l'1 carattere 0
            string subconto = conto.Substring(2, conto.Length - 2);
            string codice = subconto.TrimStart('0');
            // An all-zero party part such as "0100000000" reads that account itself, with no party
            // attached.
            if (string.IsNullOrEmpty(codice))
            {
                return this.Read(key, conto, gestisciCliFor, codiceMastroCliente, codiceMastroFornitore, null);
            }

            // Non-numeric characters in the party part make Convert.ToDecimal throw a
            // FormatException.
            decimal codiceDitta = Convert.ToDecimal(codice);
            decimal tipoClifor = isMastroCliente ? 0 : 1;

            BizFactory factory = new BizFactory();
            IClienteFornitoreBizContract clienteFornitoreBiz = (IClienteFornitoreBizContract)factory.CreateBiz("ClienteFornitoreMGBiz");

            var cliFor = clienteFornitoreBiz.Read(this._codiceDitta, tipoClifor, codiceDitta);
            // An unknown party gives null even when the default account exists.
            if (cliFor == null)
            {
                return null;
            }

            return this.Read(key, defaultConto, gestisciCliFor, codiceMastroCliente, codiceMastroFornitore, cliFor);
        }

        private ContoPdcCG Read(ContoPdcCG.ContoPdcCGKey key, string conto, bool gestisciCliFor, string codiceMastroCliente, string codiceMastroFornitore, IClienteFornitoreContract cliFor)
        {
            if (key == null)
            {
                throw new ArgumentNullException("key");
            }

            // The key's Conto is overwritten here, so the public Read can pass either the original
            // code or the ledger default.
            key.Conto = conto;

            ContoPdcCG entity = Read(key);
            if (entity == null)
            {
                return entity;
            }

            entity.GestisciCliFor = gestisciCliFor;
            entity.CodiceMastroCliente = codiceMastroCliente;
            entity.CodiceMastroFornitore = codiceMastroFornitore;
            entity.CliFor = cliFor;
            // This runs after the four context assignments, so the entity is marked unchanged with
            // them already in place.
            entity.SetGraphUnchanged();
            return entity;
        }

        /// <summary>
        /// The true flag makes direct construction a compile error, so instances come from
        /// BizFactory, as the customer/supplier biz does above.
        /// </summary>
        [Obsolete("Per creare una nuova istanza di biz, utilizza la factory BizFactory.", true)]
        public ContoPdcCGBiz()
        {
            PartialConstructor();
        }

        protected override string MetaDataBizName
        {
            get
            {
                return Informations.BizName;
            }
        }

        public static class Informations
        {
            public const string BizName = "ContoPdcCGBiz";
        }
    }
}
