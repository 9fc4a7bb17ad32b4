/*
 * Enumerates three certificate configuration targets, numbered 1 to 3.
 */
namespace SolraDex.AlyCE.Common.Configuration
{
  public enum CertConfigTargets
  {
    DBConnection = 1,
    IP24STS = 2,
    LMAppServer = 3
  }
}
