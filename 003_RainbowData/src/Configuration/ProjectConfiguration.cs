/*
 * Holds an empty configuration for projects, so conventions alone shape their mapping.
 */
using System.Data.Entity.ModelConfiguration;
using Rainbow.Models;

namespace Rainbow.Data.Configuration
{
    public class ProjectConfiguration : EntityTypeConfiguration<Project>
    {
        public ProjectConfiguration()
        {
        }
    }
}
