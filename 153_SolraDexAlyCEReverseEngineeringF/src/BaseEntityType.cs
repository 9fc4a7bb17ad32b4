/*
 * Entity kinds numbered 0 to 6 in sequence; the values are not separate bit flags.
 */
namespace SolraDex.AlyCE.ReverseEngineeringFromDB
{
    public enum BaseEntityType
    {
        None = 0,
        BaseEntity = 0x1,
        AutomatedEntity = 0x2,
        TrackingEntity = 0x3,
        BaseEntityLongOp = 0x4,
        AutomatedEntityLongOp = 0x5,
        LinkedEntity = 0x6
    }
}
