using System.Linq;

namespace Rainbow.Data
{
    /// <summary>
    /// The basic operations every repository offers; GenericRepository implements them.
    /// </summary>
    public interface IRepository<T> where T : class
    {
        IQueryable<T> List();
        T GetById(int id);
        void Add(T entity);
        void Update(T entity);
        void Delete(T entity);
        void Delete(int id);
        void Detach(T entity);
    }
}
