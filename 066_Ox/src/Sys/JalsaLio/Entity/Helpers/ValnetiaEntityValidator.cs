// Written from the callers in this part (the original file is missing): the rule on the internal
// identifier that the validators of all the entity types share.
using System;
using Ox.Framework.Sys.Utils;
using Ox.Sys.Network;

namespace Ox.Sys.JalsaLio.Entity.Helpers
{
    public static class ValnetiaEntityValidator
    {
        private const string InvalidOxId = "The identifier (OxId) {0} is invalid: it cannot be negative.";

        /// <summary>An identifier, when given, is 0 (not stored yet) or positive.</summary>
        public static void ValidateValnetiaId<T>(T entity, ResultService result) where T : IValnetiaEntity
        {
            if (entity != null && entity.OxId.HasValue && entity.OxId.Value < 0)
            {
                result.AppendLine(STRUtils.Format(InvalidOxId, entity.OxId.Value));
                result.StatusCode = StatusCodeHelper.Error;
            }
        }
    }
}
