/*
 * Provides time sheet entries with the generic repository operations over the given context.
 */
using System.Data.Entity;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class TimeSheetEntriesRepository : GenericRepository<TimeSheetEntry>, ITimeSheetEntriesRepository
    {
        public TimeSheetEntriesRepository(RainbowContext context)
            : base(context)
        {
        }
    }
}
