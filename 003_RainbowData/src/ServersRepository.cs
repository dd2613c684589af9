/*
 * Adds server lookup by exact host name; no match gives null, and two servers sharing a host name
 * make SingleOrDefault throw.
 */
using System.Data.Entity;
using System.Linq;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class ServersRepository : GenericRepository<Server>, IServersRepository
    {
        public ServersRepository(RainbowContext context)
            : base(context)
        {
        }

        public Server GetByHostName(string name)
        {
            return Context.Servers.SingleOrDefault(d => d.HostName == name);
        }
    }
}
