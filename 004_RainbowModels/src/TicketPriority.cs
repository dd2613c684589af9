/*
 * Ticket priorities; P1 is 0 and P3 is 2, by declaration order.
 */
namespace Rainbow.Models
{
    public enum TicketPriority
    {
        P1,
        P2,
        P3,
    }
}
