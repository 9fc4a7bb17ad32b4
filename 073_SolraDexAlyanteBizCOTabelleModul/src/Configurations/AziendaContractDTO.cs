/*
 * Builds read-only snapshots of a company record (IAziendaContract with its management and
 * analytic-accounting parts), either copied from another contract instance or read from the
 * current row of a DbDataReader. The reader overloads share fixed column positions: 0 code, 1
 * name, 2–5 management data, 6–7 analytic accounting, 8 language code. For that reason the parent
 * Create hands the same reader to both child Create methods. A null source gives an empty object
 * rather than null.
 */
using System;
using System.Data;
using System.Data.Common;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.Alyante.CO_TabelleModulo;

namespace SolraDex.Alyante.Biz.CO_TabelleModulo.Configurations
{
	internal class AziendaContractDTO : IAziendaContract
	{
        /// <summary>
        /// Defaults keep RagioneSociale and both child objects non-null on the empty path.
        /// CodiceLingua stays null here, while the reader path turns a NULL column into an empty
        /// string.
        /// </summary>
        public AziendaContractDTO()
		{
			RagioneSociale = string.Empty;
			DatiGestionali = new AziendaDatiGestionaliContractDTO();
			DatiContabilitaAnalitica = new AziendaContabilitaAnaliticaContractDTO();
		}
        
        #region Property
		public int Codice { get; private set; }
		public string RagioneSociale { get; private set; }
        public string CodiceLingua { get; private set; }

		public IAziendaContabilitaAnaliticaContract DatiContabilitaAnalitica { get; private set; }
		public IAziendaDatiGestionaliContract DatiGestionali { get; private set; }
        #endregion

        /// <summary>
        /// Copies each field, turning a null name into an empty string. The child contracts go
        /// through their own Create, which returns an empty child when the source child is null.
        /// </summary>
        internal static IAziendaContract Create(IAziendaContract entity)
        {
            if (entity == null)
                return new AziendaContractDTO();

            return new AziendaContractDTO
            {
                Codice = entity.Codice,
                RagioneSociale = entity.RagioneSociale ?? string.Empty,
                DatiContabilitaAnalitica = AziendaContabilitaAnaliticaContractDTO.Create(entity.DatiContabilitaAnalitica),
                DatiGestionali = AziendaDatiGestionaliContractDTO.Create(entity.DatiGestionali),
                CodiceLingua = entity.CodiceLingua
            };
        }

		/// <summary>
		/// Expects the reader to be positioned on a row already. Codice is read as decimal and cast
		/// to int, so a stored 12 becomes 12 and NULL becomes 0.
		/// </summary>
		internal static IAziendaContract Create(DbDataReader reader)
		{
            if (reader == null)
                return new AziendaContractDTO();

			return new AziendaContractDTO
			{
				Codice = (reader.IsDBNull(0) ? 0 : (int)reader.GetDecimal(0)),
				RagioneSociale = (reader.IsDBNull(1) ? string.Empty : reader.GetString(1)),
				DatiGestionali = AziendaDatiGestionaliContractDTO.Create(reader),
				DatiContabilitaAnalitica = AziendaContabilitaAnaliticaContractDTO.Create(reader),
                CodiceLingua = (reader.IsDBNull(8) ? string.Empty : reader.GetString(8))
			};
		}
	}

	#region Private DTO
	internal class AziendaDatiGestionaliContractDTO : IAziendaDatiGestionaliContract
	{
        #region Property
		public decimal? GruppoPDC { get; private set; }
		public int FlgConind { get; private set; }
		public decimal? CodRicBil { get; private set; }
		public decimal? CodRiclassificazione { get; private set; }
        #endregion

        #region Methods
        /// <summary>
        /// Copies the four management fields; a null source gives null decimals and FlgConind 0.
        /// </summary>
        internal static IAziendaDatiGestionaliContract Create(IAziendaDatiGestionaliContract entity)
		{
			if (entity == null)
				return new AziendaDatiGestionaliContractDTO();

			return new AziendaDatiGestionaliContractDTO
			{
				GruppoPDC = entity.GruppoPDC,
				FlgConind = entity.FlgConind,
				CodRicBil = entity.CodRicBil,
				CodRiclassificazione = entity.CodRiclassificazione
			};
		}

		internal static IAziendaDatiGestionaliContract Create(DbDataReader reader)
		{
			if (reader == null)
				return new AziendaDatiGestionaliContractDTO();

			// Column 3 goes through Convert.ToByte before being widened to int, so its value must
			// fit 0–255. For example, a stored 1 gives FlgConind 1.
			int flgConInd = Convert.ToByte(reader.GetValue(3));

			var al = new AziendaDatiGestionaliContractDTO
			{
				GruppoPDC = (reader.IsDBNull(2) ? null : (decimal?)reader.GetDecimal(2)),
				FlgConind = flgConInd,
				CodRicBil = (reader.IsDBNull(4) ? null : (decimal?)reader.GetDecimal(4)),
				CodRiclassificazione = (reader.IsDBNull(5) ? null : (decimal?)reader.GetDecimal(5))
			};

			return al;
		}
        #endregion
	}

    internal class AziendaContabilitaAnaliticaContractDTO : IAziendaContabilitaAnaliticaContract
	{
		#region Property
		public decimal CodicePDC { get; private set; }
		public decimal? CodiceVdS { get; private set; }
		#endregion

        #region Methods
		internal static IAziendaContabilitaAnaliticaContract Create(IAziendaContabilitaAnaliticaContract entity)
		{
			if (entity == null)
				return new AziendaContabilitaAnaliticaContractDTO();

			return new AziendaContabilitaAnaliticaContractDTO
			{
				CodicePDC = entity.CodicePDC,
				CodiceVdS = entity.CodiceVdS
			};
		}

		internal static IAziendaContabilitaAnaliticaContract Create(DbDataReader reader)
		{
			if (reader == null)
				return new AziendaContabilitaAnaliticaContractDTO();

			var dl = new AziendaContabilitaAnaliticaContractDTO
			{
				CodicePDC = (reader.IsDBNull(6) ? 0 : reader.GetDecimal(6)),
				CodiceVdS = (reader.IsDBNull(7) ? null : (decimal?)reader.GetDecimal(7)),
			};

			return dl;
		} 
		#endregion
	}
	#endregion
}
