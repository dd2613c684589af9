/*
 * Audit contract: creation and last-change timestamps, plus a user name string for each.
 */
using System;

namespace Rainbow.Models
{
    public interface IAuditInfo
    {
        DateTime Created { get; set; }
        string CreatedBy { get; set; }

        DateTime LastModified { get; set; }
        string LastModifiedBy { get; set; }
    }
}
