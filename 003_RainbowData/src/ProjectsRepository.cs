using System.Data.Entity;
using System.Linq;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class ProjectsRepository : GenericRepository<Project>, IProjectsRepository
    {
        public ProjectsRepository(RainbowContext context)
            : base(context)
        {
        }

        public Project GetByName(string name)
        {
            // SingleOrDefault returns null when there is no match and throws when two projects
            // share the name.
            return Context.Projects.SingleOrDefault(d => d.Name == name);
        }
    }
}
