/*
 * Declares the repository for ticket responses, inheriting all operations of IRepository.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface ITicketResponsesRepository : IRepository<TicketResponse>
    {
    }
}
