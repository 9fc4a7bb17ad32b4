// Missing own code, written from its caller (Sender/Program.SendStats): hands the statistics message,
// as XML, to the native sending library TSLIBAL32.DLL (TslibalStat, Unicode entry point) and reads its
// answer. The library, beside the program, does the transfer to the statistics service; it exists only
// on Windows, so elsewhere Send throws the library's "not found" error.
using Solradex.Alyante.Stats.Fwk;
using Solradex.Alyante.Stats.Sender.Response;
using Solradex.Alyante.Stats.TSLibalWrapper;

namespace Solradex.Alyante.Stats.InfoSender
{
    public class StatSender
    {
        /// <summary>Returns the library's return code (0 = sent) and the parsed answer.</summary>
        public int Send(string uuid, StatisticMessage stat, out BaseResponse response)
        {
            string xml = Serializer<StatisticMessage>.Serialize(stat);
            using (var library = new TslibalStat())
            {
                string answer, error;
                int ret = library.SendStatU(uuid, xml, out answer, out error);
                response = ResponseSerializer.DeserializeResponse(answer);
                return ret;
            }
        }
    }
}
