/*
 * Declares registrar lookup by name and a usage check by id.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface IRegistrarsRepository : IRepository<Registrar>
    {
        Registrar GetByName(string name);
        bool IsInUse(int id);
    }
}
