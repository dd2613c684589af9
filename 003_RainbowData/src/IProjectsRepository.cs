/*
 * Declares a project lookup by name over the generic repository.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface IProjectsRepository : IRepository<Project>
    {
        Project GetByName(string name);
    }
}
