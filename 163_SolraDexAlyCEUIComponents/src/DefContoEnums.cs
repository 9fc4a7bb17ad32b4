using System;

namespace SolraDex.AlyCE.UI.Components {
    /// <summary>
    /// <para><b>ContoDiCollegamento:</b></para> 
    /// indica che il conto è un conto di collegamento per il cliente o il fornitore dell'anagrafica.
	/// <para><b>ContoTransitorio:</b></para> 
    /// indica che il conto è un conto transitorio 
    /// <para><b>ContoDiCompetenza:</b></para> 
    /// indica che il conto è un conto di competenza per il cliente o il fornitore dell'anagrafica
	/// <para><b>CentroDiCosto:</b></para>
	/// indica che il conto è un conto che svolge la funzione di centro di costo
	/// <para><b>ContoDiLavorazioneOProgetti:</b></para>
	/// indica che il conto è un conto di lavorazione o di progetti
	/// <para><b>ContoDiMagazzinoImmobilizzi:</b></para>
	/// indica che il conto è un conto di magazzino o immobilizzi
	/// <para><b>ContoMarginiLordi:</b></para>
	/// indica che il conto è un conto di margini lordi
	/// <para><b>ContoMarginiNetti:</b></para>
	/// indica che il conto è un conto di margini netti
	/// <para><b>ContoDiRisultato:</b></para>
	/// indica che il conto è un conto di risultato
	/// <para><b>AltroTipoDiConto:</b></para>
	/// indica che il conto non rientra nelle classificazioni industriali previste  
    /// </summary>
    public enum IndicatoreTipoConto {
        /// <summary>
        /// Zero means the account has no classification.
        /// </summary>
        NessunaClassificazione = 0,
        ContoDiCollegamento = 1,
        ContoTransitorio = 2,
        ContoDiCompetenza = 3,
        CentroDiCosto = 4,
        ContoDiLavorazioneOProgetti = 5,
        ContoDiMagazzinoImmobilizzi=6,
        ContoMarginiLordi=7,
        ContoMarginiNetti=8,
        ContoDiRisultato=9,
        AltroTipoDiConto=10
    }

    /// <summary>
    /// Indica come combinare le varie classificazioni industriali
    /// </summary>
    [Flags]
    public enum TipologiaContoIndustriale {
        /// <summary>
        /// Powers of two so that several types can be combined in one value, for example
        /// Collegamento | Competenza = 5.
        /// </summary>
        Collegamento=1, 
        Transitorio=2,
        Competenza=4,
        CentroDiCosto=8,
        LavorazioneOProgetti=16,
        MagazzinoImmobilizzi=32,
        MarginiLordi=64,
        MarginiNetti=128,
        Risultato=256,
        AltroTipo=512,
        /// <summary>
        /// Tutti equals the sum of all ten flags: 1 + 2 + … + 512 = 1023. If a flag is added, this
        /// value must be updated too.
        /// </summary>
        Tutti=1023
    }

    /// <summary>
    /// Sign of the account: Dare is debit, Avere is credit, and Nessuno is neither.
    /// </summary>
    public enum IndicatoreSegno {
        Nessuno=0,
        Dare=1,
        Avere=2
    }
}
