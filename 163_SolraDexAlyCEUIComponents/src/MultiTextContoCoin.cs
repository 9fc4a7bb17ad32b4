using System;
using SolraDex.AlyCE.Shared.Contracts.DomainModel;

namespace SolraDex.AlyCE.UI.Components
{
    /// <summary>
    /// Encapsulates a configurable <see cref="IConfigContoAnaliticoContract"/>-based editor <see cref="MultiText"/> component.
    /// </summary>
    public class MultiTextContoCoin : MultiTextPart,
                                      IConfigContoAnaliticoContract
    {
        /// <summary>
        /// Constructs a private instance, this will create a "dummy" instance.
        /// </summary>
        /// <param name="type">The <see cref="MultiTextType"/> type.</param>
        /// <param name="numChars">The number of chars.</param>
        private MultiTextContoCoin(MultiTextType type,
                                   int numChars)
            : base(type, numChars)
        {
        }

        /// <summary>
        /// Constructs an instance.
        /// </summary>
        /// <param name="config">The coin configuration.</param>
        public MultiTextContoCoin(IConfigContoAnaliticoContract config)
            : base(config.IsNumeric ? MultiTextType.Numeric : MultiTextType.AlphanumericUpperCase,
                   config.Size)
        {
            // The configuration is kept so that CodiceGruppo, Progressivo, Size and IsNumeric read
            // through to it, while the base already took its type and length from the same values.
            // IsNumeric true gives a Numeric field whose empty positions use '0'; otherwise the
            // field is upper-case alphanumeric and empty positions use a space. For example, Size
            // 6 with IsNumeric true gives a six-character numeric field.
            _config = config;
        }

        #region IConfigContoAnaliticoContract Members

        /// <summary>
        /// This is the configured <see cref="decimal">gruppo code</see>.
        /// </summary>
        public decimal CodiceGruppo => _config.CodiceGruppo;

        /// <summary>
        /// This is the configured <see cref="decimal">progressive value</see>.
        /// </summary>
        public decimal Progressivo => _config.Progressivo;

        /// <summary>
        /// This is the configured <see cref="int">size</see>.
        /// </summary>
        public int Size => _config.Size;

        /// <summary>
        /// This is the configured <see cref="bool">numeric flag</see>.
        /// </summary>
        public bool IsNumeric => _config.IsNumeric;

        /// <summary>
        /// This is the "internal" <see cref="IConfigContoAnaliticoContract"/> value.
        /// </summary>
        private IConfigContoAnaliticoContract _config;

        #endregion

        #region Overrides

        /// <summary>
        /// This overrides the default <see cref="EmptyCharValue"/>.
        /// </summary>
        public override char EmptyCharValue => Type == MultiTextType.Numeric ? '0' : ' ';

        #endregion
    }
}
