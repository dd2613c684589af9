/*
 * Declares a server lookup by host name over the generic repository.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface IServersRepository : IRepository<Server>
    {
        Server GetByHostName(string name);
    }
}
