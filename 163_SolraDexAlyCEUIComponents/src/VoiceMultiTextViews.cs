/*
 * Declares the text alignment and the allowed character kinds for a multi-part text control.
 */
using SolraDex.AlyCE.UI.Common.Controllers;

namespace SolraDex.AlyCE.UI.Components {
    public enum MultiTextAlignmentType {
        Left,
        Right
    }
    public enum MultiTextType {
        Any,
        Alphabetic,
        Numeric,
        Alphanumeric,
        RegExp,
        AlphanumericUpperCase,
        StringOrNumeric
    }
}
