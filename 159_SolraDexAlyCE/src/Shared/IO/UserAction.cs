/*
 * User responses numbered from 1; OK is an alias of Ok.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum UserAction
    {
        Ok = 1,
        Cancel = 2,
        Abort = 3,
        OK = Ok
    }
}
