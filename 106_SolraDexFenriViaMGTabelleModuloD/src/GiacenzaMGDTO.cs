using System;
using System.Runtime.Serialization;
using SolraDex.AlyCE.Services.Common.DTO;
namespace SolraDex.FenriVia.MG_TabelleModulo.DTO
{
	//------------------------------------------------------------------------
	/// <summary>
	/// Contenitore dati per Giacenza.
	/// </summary>
	[DataContract(Namespace = "")]
	public class GiacenzaMGDTO : BaseDTO
	{
		/// <summary>
		/// Indice di riferimento per Giacenza.
		/// </summary>
		[DataMember]
		public Int32 Indice { get; set; }
		/// <summary>
		/// Codice interno articolo
		/// </summary>
		[DataMember]
		public string CodInterno { get; set; }
		/// <summary>
		/// Codice interno del magazzino
		/// </summary>
		[DataMember]
		public string CodDep { get; set; }
		/// <summary>
		/// buono di carico conto lavoro cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavCliQta1 { get; set; }
		/// <summary>
		/// buono di carico conto lavoro cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavCliQta2 { get; set; }
		/// <summary>
		/// buono di carico conto lavoro cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavCliVal { get; set; }
		/// <summary>
		/// buono di carico conto lavoro fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavForQta1 { get; set; }
		/// <summary>
		/// buono di carico conto lavoro fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavForQta2 { get; set; }
		/// <summary>
		/// buono di carico conto lavoro fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarcLavForVal { get; set; }
		/// <summary>
		/// buono di carico resi da cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CaresorCliQta1 { get; set; }
		/// <summary>
		/// buono di carico resi da cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CaresorCliQta2 { get; set; }
		/// <summary>
		/// buono di carico resi da cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> CaresorCliVal { get; set; }
		/// <summary>
		/// buono di carico da fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarForQta1 { get; set; }
		/// <summary>
		/// buono di carico da fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarForQta2 { get; set; }
		/// <summary>
		/// buono di carico da fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarForVal { get; set; }
		/// <summary>
		/// buono di carico generico
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarGenQta1 { get; set; }
		/// <summary>
		/// buono di carico generico
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarGenQta2 { get; set; }
		/// <summary>
		/// buono di carico generico
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarGenVal { get; set; }
		/// <summary>
		/// Totale Carichi (FORNITORI+PRODUZIONE+RESI+OMAGGI)
		/// </summary>
		[DataMember]
		public Nullable<decimal> Carico1 { get; set; }
		/// <summary>
		/// Totale Carichi (FORNITORI+PRODUZIONE+RESI+OMAGGI)
		/// </summary>
		[DataMember]
		public Nullable<decimal> Carico2 { get; set; }
		/// <summary>
		/// buono di carico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib1Qta1 { get; set; }
		/// <summary>
		/// buono di carico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib1Qta2 { get; set; }
		/// <summary>
		/// buono di carico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib1Val { get; set; }
		/// <summary>
		/// buono di carico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib2Qta1 { get; set; }
		/// <summary>
		/// buono di carico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib2Qta2 { get; set; }
		/// <summary>
		/// buono di carico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarLib2Val { get; set; }
		/// <summary>
		/// Carichi omaggio aziendali
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarOmagQta1 { get; set; }
		/// <summary>
		/// Carichi omaggio aziendali
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarOmagQta2 { get; set; }
		/// <summary>
		/// Carichi omaggio aziendali
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarOmagVal { get; set; }
		/// <summary>
		/// carico di produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarProdQta1 { get; set; }
		/// <summary>
		/// carico di produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarProdQta2 { get; set; }
		/// <summary>
		/// carico di produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarProdVal { get; set; }
		/// <summary>
		/// buono di carico x sostituzione x errori nei documenti.
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarSostQta1 { get; set; }
		/// <summary>
		/// buono di carico x sostituzione x errori nei documenti.
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarSostQta2 { get; set; }
		/// <summary>
		/// buono di carico x sostituzione x errori nei documenti.
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarSostVal { get; set; }
		/// <summary>
		/// buono di carico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarTrasfQta1 { get; set; }
		/// <summary>
		/// buono di carico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarTrasfQta2 { get; set; }
		/// <summary>
		/// buono di carico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> CarTrasfVal { get; set; }
		/// <summary>
		/// buono di carico valorizzato
		/// </summary>
		[DataMember]
		public Nullable<decimal> ValCar { get; set; }
		/// <summary>
		/// buono di scarico valorizzato
		/// </summary>
		[DataMember]
		public Nullable<decimal> ValScar { get; set; }
		/// <summary>
		/// Codice interno alla ditta dell'articolo
		/// </summary>
		[DataMember]
		public string CodiceArticolo { get; set; }
		/// <summary>
		/// Codice del magazzino
		/// </summary>
		[DataMember]
		public string CodiceUbicazione { get; set; }
		/// <summary>
		/// ABC costo acquisti
		/// </summary>
		[DataMember]
		public string CodABCAcq { get; set; }
		/// <summary>
		/// ABC costo produzione
		/// </summary>
		[DataMember]
		public string CodABCProd { get; set; }
		/// <summary>
		/// ABC costo riman.
		/// </summary>
		[DataMember]
		public string CodABCRiman { get; set; }
		/// <summary>
		/// ABC costo Vendite
		/// </summary>
		[DataMember]
		public string CodABCVend { get; set; }
		/// <summary>
		/// Descrizione articolo
		/// </summary>
		[DataMember]
		public string Descart { get; set; }
		/// <summary>
		/// Descrizione del costo utilizzato
		/// </summary>
		[DataMember]
		public string DescCosto { get; set; }
		/// <summary>
		/// Flag inventariato a prezzo 0
		/// </summary>
		[DataMember]
		public Nullable<decimal> FlagInventariatoPrezzo0 { get; set; }
		/// <summary>
		/// Quantità fittizia ai fini del calcolo della media ponderata
		/// </summary>
		[DataMember]
		public Nullable<decimal> IndFittizio { get; set; }
		/// <summary>
		/// Flag dettaglio lotti
		/// </summary>
		[DataMember]
		public Nullable<decimal> FlagDettaglioLotti { get; set; }
		/// <summary>
		/// Flag di quadratura lotti articolo nel documento
		/// </summary>
		[DataMember]
		public Nullable<decimal> FlagQuadLotti1 { get; set; }
		/// <summary>
		/// Flag di quadratura lotti articolo nel documento
		/// </summary>
		[DataMember]
		public Nullable<decimal> FlagQuadLotti2 { get; set; }
		/// <summary>
		/// Riservato per l'uso futuro
		/// </summary>
		[DataMember]
		public Nullable<decimal> Flag1 { get; set; }
		/// <summary>
		/// Riservato per l'uso futuro
		/// </summary>
		[DataMember]
		public Nullable<decimal> Flag2 { get; set; }
		/// <summary>
		/// Famiglia
		/// </summary>
		[DataMember]
		public string Famiglia { get; set; }
		/// <summary>
		/// Gruppo
		/// </summary>
		[DataMember]
		public string Gruppo { get; set; }
		/// <summary>
		/// Gruppo fiscale
		/// </summary>
		[DataMember]
		public string GruppoFiscale { get; set; }
		/// <summary>
		/// Gruppo statistico 1
		/// </summary>
		[DataMember]
		public string GruStat1 { get; set; }
		/// <summary>
		/// Gruppo statistico 2
		/// </summary>
		[DataMember]
		public string GruStat2 { get; set; }
		/// <summary>
		/// Gruppo statistico 3
		/// </summary>
		[DataMember]
		public string GruStat3 { get; set; }
		/// <summary>
		/// Gruppo statistico 4
		/// </summary>
		[DataMember]
		public string GruStat4 { get; set; }
		/// <summary>
		/// Marca
		/// </summary>
		[DataMember]
		public string Marca { get; set; }
		/// <summary>
		/// numero del listino elaborato
		/// </summary>
		[DataMember]
		public Nullable<decimal> NumeroListinoElaborato { get; set; }
		/// <summary>
		/// Quantità provvisoria entrate
		/// </summary>
		[DataMember]
		public Nullable<decimal> QEntCRipQta1 { get; set; }
		/// <summary>
		/// Quantità provvisoria entrate
		/// </summary>
		[DataMember]
		public Nullable<decimal> QEntCRipQta2 { get; set; }
		/// <summary>
		/// giacente attuale
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacAtt1 { get; set; }
		/// <summary>
		/// giacente attuale
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacAtt2 { get; set; }
		/// <summary>
		/// giacente bloccato dalla funzione di quadratura a lotti
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacBloc1 { get; set; }
		/// <summary>
		/// giacente bloccato dalla funzione di quadratura a lotti
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacBloc2 { get; set; }
		/// <summary>
		/// giacente effettivo
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacEff1 { get; set; }
		/// <summary>
		/// giacente effettivo
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacEff2 { get; set; }
		/// <summary>
		/// giacente fine mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacFis1 { get; set; }
		/// <summary>
		/// giacente fine mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacFis2 { get; set; }
		/// <summary>
		/// giacente a inizio mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacInt1 { get; set; }
		/// <summary>
		/// giacente a inizio mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacInt2 { get; set; }
		/// <summary>
		/// giacente prg. mobile
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacXXX1 { get; set; }
		/// <summary>
		/// giacente prg. mobile
		/// </summary>
		[DataMember]
		public Nullable<decimal> QGiacXXX2 { get; set; }
		/// <summary>
		/// quantità OF impegnata dal flusso DBGEST
		/// </summary>
		[DataMember]
		public Nullable<decimal> QODFBloc1 { get; set; }
		/// <summary>
		/// quantità OF impegnata dal flusso DBGEST
		/// </summary>
		[DataMember]
		public Nullable<decimal> QODFBloc2 { get; set; }
		/// <summary>
		/// quantità OP impegnata dal flusso DBGEST
		/// </summary>
		[DataMember]
		public Nullable<decimal> QODPBloc1 { get; set; }
		/// <summary>
		/// quantità OP impegnata dal flusso DBGEST
		/// </summary>
		[DataMember]
		public Nullable<decimal> QODPBloc2 { get; set; }
		/// <summary>
		/// Quantità provvisoria uscite
		/// </summary>
		[DataMember]
		public Nullable<decimal> QUscCRipQta1 { get; set; }
		/// <summary>
		/// Quantità provvisoria uscite
		/// </summary>
		[DataMember]
		public Nullable<decimal> QUscCRipQta2 { get; set; }
		/// <summary>
		/// quantità uscite noleggio
		/// </summary>
		[DataMember]
		public Nullable<decimal> QUscnoloQta1 { get; set; }
		/// <summary>
		/// quantità uscite noleggio
		/// </summary>
		[DataMember]
		public Nullable<decimal> QUscnoloQta2 { get; set; }
		/// <summary>
		/// quantità entrate noleggio
		/// </summary>
		[DataMember]
		public Nullable<decimal> QEncnoloQta1 { get; set; }
		/// <summary>
		/// quantità entrate noleggio
		/// </summary>
		[DataMember]
		public Nullable<decimal> QEncnoloQta2 { get; set; }
		/// <summary>
		/// giacente inizio mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> CMGiacIni1 { get; set; }
		/// <summary>
		/// giacente inizio mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> CMGiacIni2 { get; set; }
		/// <summary>
		/// valore magazzino a inizio mese
		/// </summary>
		[DataMember]
		public Nullable<decimal> ValGiacIni { get; set; }
		/// <summary>
		/// Valore giacenza
		/// </summary>
		[DataMember]
		public Nullable<decimal> GiacVal { get; set; }
		/// <summary>
		/// buono di scarico cliente.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavCliQta1 { get; set; }
		/// <summary>
		/// buono di scarico cliente.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavCliQta2 { get; set; }
		/// <summary>
		/// buono di scarico cliente.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavCliVal { get; set; }
		/// <summary>
		/// buono di scarico x conto lav. fornitore.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavForQta1 { get; set; }
		/// <summary>
		/// buono di scarico x conto lav. fornitore.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavForQta2 { get; set; }
		/// <summary>
		/// buono di scarico x conto lav. fornitore.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaCLavForVal { get; set; }
		/// <summary>
		/// buono di scarico gen.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaGenerQta1 { get; set; }
		/// <summary>
		/// buono di scarico gen.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaGenerQta2 { get; set; }
		/// <summary>
		/// buono di scarico gen.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaGenerVal { get; set; }
		/// <summary>
		/// buono di scarico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib1Qta1 { get; set; }
		/// <summary>
		/// buono di scarico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib1Qta2 { get; set; }
		/// <summary>
		/// buono di scarico libero 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib1Val { get; set; }
		/// <summary>
		/// buono di scarico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib2Qta1 { get; set; }
		/// <summary>
		/// buono di scarico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib2Qta2 { get; set; }
		/// <summary>
		/// buono di scarico libero 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaLib2Val { get; set; }
		/// <summary>
		/// Scarico omaggio aziendale
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaOmagQta1 { get; set; }
		/// <summary>
		/// Scarico omaggio aziendale
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaOmagQta2 { get; set; }
		/// <summary>
		/// Scarico omaggio aziendale
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaOmagVal { get; set; }
		/// <summary>
		/// buono di scarico materia prima per prod.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaProdQta1 { get; set; }
		/// <summary>
		/// buono di scarico materia prima per prod.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaProdQta2 { get; set; }
		/// <summary>
		/// buono di scarico materia prima per prod.
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaProdVal { get; set; }
		/// <summary>
		/// buono di scarico Resi a fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaResorForQta1 { get; set; }
		/// <summary>
		/// buono di scarico Resi a fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaResorForQta2 { get; set; }
		/// <summary>
		/// buono di scarico Resi a fornitore
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaResorForVal { get; set; }
		/// <summary>
		/// Totale scarichi (VENDITE+CONTO LAVORO+PRODUZIONE+RESI+OMAGGI)
		/// </summary>
		[DataMember]
		public Nullable<decimal> Scarico1 { get; set; }
		/// <summary>
		/// Totale scarichi (VENDITE+CONTO LAVORO+PRODUZIONE+RESI+OMAGGI)
		/// </summary>
		[DataMember]
		public Nullable<decimal> Scarico2 { get; set; }
		/// <summary>
		/// buono di scarico Scarto in produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaScartQta1 { get; set; }
		/// <summary>
		/// buono di scarico Scarto in produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaScartQta2 { get; set; }
		/// <summary>
		/// buono di scarico Scarto in produzione
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaScartVal { get; set; }
		/// <summary>
		/// buono di scarico per sostituzione x errori
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaSostQta1 { get; set; }
		/// <summary>
		/// buono di scarico per sostituzione x errori
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaSostQta2 { get; set; }
		/// <summary>
		/// buono di scarico per sostituzione x errori
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaSostVal { get; set; }
		/// <summary>
		/// buono di scarico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaTrasfQta1 { get; set; }
		/// <summary>
		/// buono di scarico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaTrasfQta2 { get; set; }
		/// <summary>
		/// buono di scarico inter-deposito
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaTrasfVal { get; set; }
		/// <summary>
		/// buono di scarico di vendite
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaVenQta1 { get; set; }
		/// <summary>
		/// buono di scarico di vendite
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaVenQta2 { get; set; }
		/// <summary>
		/// buono di scarico di vendite
		/// </summary>
		[DataMember]
		public Nullable<decimal> ScaVenVal { get; set; }
		/// <summary>
		/// Sigla articolo elaborata
		/// </summary>
		[DataMember]
		public string SiglaElaborata { get; set; }
		/// <summary>
		/// Sottofamiglia
		/// </summary>
		[DataMember]
		public string SottoFamiglia { get; set; }
		/// <summary>
		/// Sottogruppo
		/// </summary>
		[DataMember]
		public string SottoGruppo { get; set; }
		/// <summary>
		/// totale carichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotCarQta1 { get; set; }
		/// <summary>
		/// totale carichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotCarQta2 { get; set; }
		/// <summary>
		/// totale carichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotCarVal { get; set; }
		/// <summary>
		/// totale scarichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotScarQta1 { get; set; }
		/// <summary>
		/// totale scarichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotScarQta2 { get; set; }
		/// <summary>
		/// totale scarichi di magazzino
		/// </summary>
		[DataMember]
		public Nullable<decimal> TotScarVal { get; set; }
		/// <summary>
		/// buono di carico x conto depos da terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> EncdepQta1 { get; set; }
		/// <summary>
		/// buono di carico x conto depos da terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> EncdepQta2 { get; set; }
		/// <summary>
		/// buono di carico x conto depos da terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> EncdepVal { get; set; }
		/// <summary>
		/// buono di carico conto visione
		/// </summary>
		[DataMember]
		public Nullable<decimal> EntcvisQta1 { get; set; }
		/// <summary>
		/// buono di carico conto visione
		/// </summary>
		[DataMember]
		public Nullable<decimal> EntcvisQta2 { get; set; }
		/// <summary>
		/// buono di carico conto visione
		/// </summary>
		[DataMember]
		public Nullable<decimal> EntcvisVal { get; set; }
		/// <summary>
		/// buono di scarico conto visione cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscCVisQta1 { get; set; }
		/// <summary>
		/// buono di scarico conto visione cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscCVisQta2 { get; set; }
		/// <summary>
		/// buono di scarico conto visione cliente
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscCVisVal { get; set; }
		/// <summary>
		/// buono di scarico x conto depos a terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscDepQta1 { get; set; }
		/// <summary>
		/// buono di scarico x conto depos a terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscDepQta2 { get; set; }
		/// <summary>
		/// buono di scarico x conto depos a terzi
		/// </summary>
		[DataMember]
		public Nullable<decimal> UscDepVal { get; set; }
		/// <summary>
		/// Divisore usato per il prezzo
		/// </summary>
		[DataMember]
		public Nullable<decimal> DivisorePrezzo { get; set; }
		/// <summary>
		/// decimali Colli
		/// </summary>
		[DataMember]
		public Nullable<decimal> DecimaliColli { get; set; }
		/// <summary>
		/// decimali Importi in Valuta
		/// </summary>
		[DataMember]
		public Nullable<decimal> DecimaliImportiValuta { get; set; }
		/// <summary>
		/// decimali QUANTITA' Unità Misura 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> DecimaliQta1 { get; set; }
		/// <summary>
		/// decimali QUANTITA' Unità Misura 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> DecimaliQta2 { get; set; }
		/// <summary>
		/// decimali Valuta
		/// </summary>
		[DataMember]
		public Nullable<decimal> DecimaliValuta { get; set; }
		/// <summary>
		/// Ditta corrente
		/// </summary>
		[DataMember]
		public Nullable<decimal> DittaCorrente { get; set; }
		/// <summary>
		/// Costo di vendita/sconto della promozione
		/// </summary>
		[DataMember]
		public Nullable<decimal> CostoDiVPR { get; set; }
		/// <summary>
		/// Costo unitario 1
		/// </summary>
		[DataMember]
		public Nullable<decimal> CostoUn1 { get; set; }
		/// <summary>
		/// Costo unitario 2
		/// </summary>
		[DataMember]
		public Nullable<decimal> CostoUn2 { get; set; }
		/// <summary>
		/// Descrizione del codice famiglia.
		/// </summary>
		[DataMember]
		public string DescrizioneFamiglia { get; set; }
		/// <summary>
		/// Unità di misura primaria dell'articolo
		/// </summary>
		[DataMember]
		public string UM1 { get; set; }
		/// <summary>
		/// Unita di misura seconda
		/// </summary>
		[DataMember]
		public string UM2 { get; set; }
		/// <summary>
		/// Variante articolo misurabile
		/// </summary>
		[DataMember]
		public string Variante { get; set; }
		/// <summary>
		/// Descrizione del gruppo.
		/// </summary>
		[DataMember]
		public string DescrizioneGruppo { get; set; }
		/// <summary>
		/// Descrizione del gruppo fiscale articolo.
		/// </summary>
		[DataMember]
		public string DescrizioneGruppoFiscale { get; set; }
		/// <summary>
		/// Descrizione del gruppo statistico 1
		/// </summary>
		[DataMember]
		public string DescrizioneGruppoStatistico1 { get; set; }
		/// <summary>
		/// Descrizione del gruppo statistico 2
		/// </summary>
		[DataMember]
		public string DescrizioneGruppoStatistico2 { get; set; }
		/// <summary>
		/// Descrizione del gruppo statistico 3
		/// </summary>
		[DataMember]
		public string DescrizioneGruppoStatistico3 { get; set; }
		/// <summary>
		/// Descrizione del gruppo statistico 4
		/// </summary>
		[DataMember]
		public string DescrizioneGruppoStatistico4 { get; set; }
		/// <summary>
		/// Descrizione della marca articolo.
		/// </summary>
		[DataMember]
		public string DescrizioneMarca { get; set; }
		/// <summary>
		/// Descrizione della sottofamiglia.
		/// </summary>
		[DataMember]
		public string DescrizioneSottofamiglia { get; set; }
		/// <summary>
		/// Descrizione del sottogruppo
		/// </summary>
		[DataMember]
		public string DescrizioneSottogruppo { get; set; }
		/// <summary>
		/// Descrizione codice magazzino.
		/// </summary>
		[DataMember]
		public string DescrizioneUbicazione { get; set; }
	}
}
