/*
 * Seven ticket severities numbered 0 to 6; Blocker is the default.
 */
namespace Rainbow.Models
{
    public enum TicketSeverity
    {
        Blocker,
        Critical,
        Major,
        Normal,
        Minor,
        Trivial,
        Enhancement,
    }
}
