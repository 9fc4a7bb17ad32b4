/*
 * Operation result holding indexed messages, a URL and an error flag; ServerResponse implements
 * it, and IDrameliaServiceWrap.Initialize returns a ServerResponse.
 */
namespace JalneTec
{
    public interface IServerResponse
    {
        [System.Runtime.InteropServices.DispId(1)]
        int countMessages();

        /// <summary>
        /// Valid indexes run from 0 to countMessages() minus one.
        /// </summary>
        [System.Runtime.InteropServices.DispId(2)]
        string GetMessage(int index);

        [System.Runtime.InteropServices.DispId(3)]
        void AddMessage(string value);

        [System.Runtime.InteropServices.DispId(4)]
        string GetUrl();

        [System.Runtime.InteropServices.DispId(5)]
        bool hasError();
    }
}
