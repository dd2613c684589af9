/*
 * Makes each domain require a customer and a reseller, with cascade delete off on both links, so a
 * parent's domains must be removed or reassigned before that parent is deleted.
 */
using System.Data.Entity.ModelConfiguration;
using Rainbow.Models;

namespace Rainbow.Data.Configuration
{
    public class DomainConfiguration : EntityTypeConfiguration<Domain>
    {
        public DomainConfiguration()
        {
            this.HasRequired(d => d.Customer)
                .WithMany(c => c.Domains)
                .WillCascadeOnDelete(false);
            this.HasRequired(d => d.Reseller)
                .WithMany()
                .WillCascadeOnDelete(false);
        }
    }
}
