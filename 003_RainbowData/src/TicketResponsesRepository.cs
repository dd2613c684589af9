/*
 * Gives ticket responses only the generic repository's operations, bound to the context passed in.
 */
using System.Data.Entity;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class TicketResponsesRepository : GenericRepository<TicketResponse>, ITicketResponsesRepository
    {
        public TicketResponsesRepository(RainbowContext context)
            : base(context)
        {
        }
    }
}
