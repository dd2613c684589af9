/*
 * Declares a domain lookup by name over the generic repository.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface IDomainsRepository : IRepository<Domain>
    {
        Domain GetByName(string name);
    }
}
