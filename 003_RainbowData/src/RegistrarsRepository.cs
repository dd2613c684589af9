/*
 * Adds registrar lookup by exact name and a check for whether any domain still references a
 * registrar.
 */
using System.Data.Entity;
using System.Linq;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class RegistrarsRepository : GenericRepository<Registrar>, IRegistrarsRepository
    {
        public RegistrarsRepository(RainbowContext context)
            : base(context)
        {
        }

        public Registrar GetByName(string name)
        {
            return Context.Registrars.SingleOrDefault(d => d.Name == name);
        }

        public bool IsInUse(int id)
        {
            // The count runs as a database query; any count above zero, even a single domain,
            // means in use.
            return Context.Domains.Count(d => d.RegistrarId == id) > 0;
        }
    }
}
