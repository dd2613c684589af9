/*
 * Defines the application's database context on top of the ASP.NET Identity context. Its save
 * stamps creation and modification details on every added or modified entity implementing
 * IAuditInfo before handing off to the normal save.
 */
using System;
using System.Data.Entity;
using System.Linq;
using Microsoft.AspNet.Identity.EntityFramework;
using Rainbow.Data.Configuration;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class RainbowContext : IdentityDbContext<ApplicationUser>
    {
        public RainbowContext()
            : base("name=RainbowContext")
        {
        }

        public DbSet<Domain> Domains { get; set; }
        public DbSet<Customer> Customers { get; set; }
        public DbSet<Project> Projects { get; set; }
        public DbSet<Registrar> Registrars { get; set; }
        public DbSet<HostingAccount> HostingAccounts { get; set; }
        public DbSet<Server> Servers { get; set; }

        protected override void OnModelCreating(DbModelBuilder modelBuilder)
        {
            modelBuilder.Configurations.Add(new CustomerConfiguration());
            modelBuilder.Configurations.Add(new DomainConfiguration());

            // The base call adds the mapping of the Identity tables.
            base.OnModelCreating(modelBuilder);
        }

        public override int SaveChanges()
        {
            // Fetch all pending IAuditInfo entries using LINQ.
            foreach (var entry in ChangeTracker.Entries().Where(e => e.Entity is IAuditInfo && (e.State == EntityState.Added || e.State == EntityState.Modified)))
            {
                var obj = entry.Entity as IAuditInfo;
                if (obj != null)
                {
                    // Created is set only for new entries while LastModified is set for both, so a
                    // new row gets both, each from its own clock read.
                    if (entry.State == EntityState.Added)
                    {
                        obj.Created = DateTime.Now;
                        // Outside a web request there is no current user, and the by-fields keep
                        // whatever value they had.
                        if (System.Web.HttpContext.Current != null)
                        {
                            obj.CreatedBy = System.Web.HttpContext.Current.User.Identity.Name;
                        }
                    }
                    obj.LastModified = DateTime.Now;
                    if (System.Web.HttpContext.Current != null)
                    {
                        obj.LastModifiedBy = System.Web.HttpContext.Current.User.Identity.Name;
                    }
                }
            }
			return base.SaveChanges();
		}

        public DbSet<TicketResponse> TicketResponses { get; set; }

        public DbSet<Ticket> Tickets { get; set; }
    }
}
