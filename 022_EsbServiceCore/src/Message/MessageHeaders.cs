/*
 * Header key names used in request and response Headers; the fields are static and assignable, not
 * constants.
 */
namespace EsbServiceCore.Message
{
    public class MessageHeaders
    {
        public static string target = "target";
        public static string source = "source";
        public static string filter = "filter";
        public static string redirect = "redircet";
        public static string redirectmsg = "redirectmsg";
    }
}
