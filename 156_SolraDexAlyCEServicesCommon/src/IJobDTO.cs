/*
 * Cloneable transfer object that names a job and gives its type.
 */
using System;

namespace SolraDex.AlyCE.Services.Common
{
    public interface IJobDTO : IDTO, ICloneable
    {
        string JobName { get; set; }
        string JobType { get; set; }
    }
}
