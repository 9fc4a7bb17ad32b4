/*
 * Declares a plugin that adds its own validation results for a DTO. The args carry the DTO, and
 * the plugin returns any errors it finds.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using SolraDex.AlyCE.Extension;
using SolraDex.AlyCE.Services.Common;
using SolraDex.AlyCE.Services.Common.Extension;

namespace SolraDex.AlyCE.Services.Managers.Extension {
    public interface IManagerValidateExtender<TDTO> : IDTOBaseExtender<TDTO>, IPluginExtension
        where TDTO : IDTO {
        IEnumerable<ValidationResult> Validate(ValidateExtenderArgs<TDTO> validationContext);
    }
}
