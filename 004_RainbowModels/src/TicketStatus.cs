/*
 * Five ticket states numbered 0 to 4; new tickets default to Open.
 */
namespace Rainbow.Models
{
    public enum TicketStatus
    {
        Open,
        Assigned,
        Resolved,
        Rejected,
        Closed,
    }
}
