/*
 * Declares the repository for time sheet entries, inheriting every IRepository operation.
 */
using Rainbow.Models;

namespace Rainbow.Data
{
    public interface ITimeSheetEntriesRepository : IRepository<TimeSheetEntry>
    {
    }
}
