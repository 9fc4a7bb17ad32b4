/*
 * Error data holder: an integer status plus code and description strings, all settable.
 */
namespace JalneTec
{
    public class DrameliaResponseError
    {
        public DrameliaResponseError(){}
        public int status {get;set;}
        public string errorCode { get; set; }
        public string errorDescription { get; set; }
    }
}
