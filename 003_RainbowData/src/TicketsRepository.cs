/*
 * Provides tickets with the generic repository operations and no extra queries.
 */
using System.Data.Entity;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class TicketsRepository : GenericRepository<Ticket>, ITicketsRepository
    {
        public TicketsRepository(RainbowContext context)
            : base(context)
        {
        }
    }
}
