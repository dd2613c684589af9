/*
 * Declares the repository for tickets, inheriting all operations of IRepository unchanged.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface ITicketsRepository : IRepository<Ticket>
    {
    }
}
