/*
 * Wraps one entity set of a shared context with list, find, add, update, delete and detach
 * operations that only change tracking states; nothing reaches the database until the context is
 * saved.
 */
using System.Data.Entity;
using System.Data.Entity.Infrastructure;
using System.Diagnostics;
using System.Linq;

namespace Rainbow.Data
{
    /// <summary>
    /// Generic repository that exposes basic CRUD operations.
    /// </summary>
    /// <typeparam name="T">The type of entity for this repository.</typeparam>
    public class GenericRepository<T> : IRepository<T> where T : class
    {
        protected DbSet<T> DbSet { get; set; }
        protected RainbowContext Context { get; set; }

        public GenericRepository(RainbowContext context)
        {
            Debug.Assert(context != null);
            Context = context;
            DbSet = context.Set<T>();
        }

        public IQueryable<T> List()
        {
            // The set is returned unexecuted, so callers' filters run in the database when
            // enumerated.
            return DbSet;
        }

        public T GetById(int id)
        {
            // Find checks entities the context already tracks before querying, and returns null
            // when the key is absent.
            return DbSet.Find(id);
        }

        public void Add(T entity)
        {
            var entry = Context.Entry(entity);

            // An entity the context already tracks, in any state, is switched to Added; an
            // untracked one is added through the set.
            if (entry.State != EntityState.Detached)
            {
                entry.State = EntityState.Added;
            }
            else
            {
                DbSet.Add(entity);
            }
        }

        public void Update(T entity)
        {
            var entry = Context.Entry(entity);
            if (entry.State == EntityState.Detached)
            {
                DbSet.Attach(entity);
            }

            // Modified marks every scalar property as changed, so the save writes all columns, not
            // only the altered ones.
            entry.State = EntityState.Modified;
        }

        public void Delete(T entity)
        {
            var entry = Context.Entry(entity);

            if (entry.State == EntityState.Deleted)
            {
                DbSet.Attach(entity);
                DbSet.Remove(entity);
            }
            else
            {
                entry.State = EntityState.Deleted;
            }
        }

        public void Delete(int id)
        {
            var entity = GetById(id);
            Delete(entity);
        }

        public void Detach(T entity)
        {
            var entry = Context.Entry(entity);
            // After detaching, later changes to the entity are not saved unless it is attached
            // again.
            entry.State = EntityState.Detached;
        }
    }
}
