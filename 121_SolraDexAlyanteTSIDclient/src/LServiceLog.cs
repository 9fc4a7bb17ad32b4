/*
 * Inherits Singleton<Log4netAdapter>, so LServiceLog.Instance returns the same shared logger
 * object.
 */
using System.Xml.Serialization;

namespace SolraDex.Alyante.TSIDclient
{
   public class LServiceLog : Singleton<Log4netAdapter>
   {
   }
}
