/*
 * Lists where files are located; Installation aliases Fixed, and the values run from 0 to 7.
 */
namespace SolraDex.AlyCE.Shared.IO
{
    public enum FilesLocation
    {
        Fixed = 0,
        System,
        Manual,
        Server,
        Xml,
        Installation = Fixed,
        Local = 5,
        Client = 6,
        ServerPath = 7
    }
}
