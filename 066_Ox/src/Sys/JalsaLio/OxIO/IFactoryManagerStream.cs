using System.IO;
using Ox.Framework.Sys.Utils;

namespace Ox.Sys.JalsaLio.OxIO
{
    /// <summary>
    /// Factory de des managers de flux
    /// </summary>
    public interface IFactoryManagerStream
    {
        /// <summary>
        /// Creation d'une nouvelle instance 
        /// </summary>
        /// <param name="stream">Stream utilisée</param>
        /// <param name="leaveToOpen">false si gérée par le manager</param>
        /// <returns></returns>
        IManagerStream NewManagerStream(Stream stream, bool leaveToOpen);

        /// <summary>
        /// Creation d'une nouvelle instance par une influx,si null new stream
        /// </summary>
        /// <param name="bytesFlux"></param>
        /// <returns></returns>
        IManagerStream NewManagerStream(
              byte[] bytesFlux);

    }
}
