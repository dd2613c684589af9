/*
 * Maps customers with the postal code limited to 10 characters, so a longer zip fails validation
 * when saved.
 */
using System.Data.Entity.Infrastructure.Annotations;
using System.Data.Entity.ModelConfiguration;
using Rainbow.Models;

namespace Rainbow.Data.Configuration
{
    public class CustomerConfiguration : EntityTypeConfiguration<Customer>
    {
        public CustomerConfiguration()
        {
            this.Property(p => p.Zip).HasMaxLength(10);
        }
    }
}
