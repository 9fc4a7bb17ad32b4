/*
 * Wraps the DTO under validation. The DTO is set once in the constructor and is never checked for
 * null.
 */
using System;
using SolraDex.AlyCE.Services.Common;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public class ValidateExtenderArgs<TDTO> : EventArgs
        where TDTO : IDTO {
        private readonly TDTO _targetDTO;

        public ValidateExtenderArgs(TDTO targetDTO) {
            _targetDTO = targetDTO;
        }
        public TDTO DTO { get { return _targetDTO; } }
    }
}
