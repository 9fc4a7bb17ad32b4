/*
 * Turns one product-code segment configuration into an editable part of a multi-text field. Every
 * configuration property is read live from the contract given to the constructor, and
 * UltimoProgressivo is written back to it. The constructor sizes the part from config.Size and
 * then sets the placeholder and alignment from the same configuration.
 */
using System;
using System.Linq;

using SolraDex.AlyCE.Shared.Contracts.DomainModel;
using SolraDex.AlyCE.UI.Common.Components;

namespace SolraDex.AlyCE.UI.Components
{
    ///<summary>
    /// classe derivata da BaseMultiText specifica per i Codici Prodotti (Alyante)
    ///</summary>
    public class MultiTextArticolo : MultiTextPart, IConfigArticoloContract, ICloneable
    {
        readonly IConfigArticoloContract _config;

        public MultiTextArticolo(IConfigArticoloContract config)
            : base(MultiTextType.Any, Convert.ToInt32(config.Size))
        {
            // _config has to be assigned before the two Adjust calls, because both read properties
            // that forward to it.
            _config = config;

            AdjustPlaceHolder();
            AdjustAlignment();
        }

        void AdjustAlignment()
        {
            // An AlignmentValue below 1, such as 0 or 0.5, aligns left; 1 or more aligns right.
            Alignment = AlignmentValue < 1m ? MultiTextAlignmentType.Left : MultiTextAlignmentType.Right;
        }

        void AdjustPlaceHolder()
        {
            // Only counter-driven segments get a placeholder here, made of 'C' repeated
            // Mask.NumChars times; a 5-character mask gives "CCCCC". Other treatments keep the
            // base placeholder.
            if (TrattamentoConfigurazione.Contatore == Trattamento || TrattamentoConfigurazione.ContatoreAutomatico == Trattamento)
            {
                var charCount = 'C';
                var ph = string.Join(String.Empty, Enumerable.Repeat(charCount, Mask.NumChars));
                Placeholder = ph;
            }
        }

        public String Descrizione
        {
            get { return _config.Descrizione; }
        }

        public decimal Size
        {
            get { return _config.Size; }
        }

        public decimal AlignmentValue
        {
            get { return _config.AlignmentValue; }
        }

        public decimal Progressivo
        {
            get { return _config.Progressivo; }
        }

        public TrattamentoConfigurazione Trattamento
        {
            get { return _config.Trattamento; }
        }

        public decimal? UltimoProgressivo
        {
            get { return _config.UltimoProgressivo; }
            set { _config.UltimoProgressivo = value; }
        }

        /// <summary>
        /// Evaluated is reset to false by TMSArticolo.InvalidateCounters for parts whose treatment
        /// is Contatore.
        /// </summary>
        public bool Evaluated { get; set; }

        public override char EmptyCharValue
        {
            get
            {
                return ' ';
            }
        }

        public object Clone()
        {
            // MemberwiseClone is shallow, so the clone shares the same _config object, and a
            // UltimoProgressivo set on one part is seen through the other.
            return MemberwiseClone();
        }
    }
}
