/*
 * Integration tests for the data layer. They check the seeded object graph, the repositories'
 * lookups, add/update/delete with audit times, and the customer sync from a Firebird table.
 * SetMinifakturaRows fills that table before each sync test, so the sync reads only the rows a
 * test gives it.
 */
using System;
using System.Configuration;
using System.Data.Entity;
using System.Data.Entity.Validation;
using System.Linq;
using FirebirdSql.Data.FirebirdClient;
using Rainbow.Data;
using Rainbow.Data.Synchronization;
using Rainbow.Models;
using Xunit;

// Needs the servers of scripts/start-servers.sh; every test starts from a freshly seeded database.
public class DataTests
{
    /// <summary>
    /// xUnit creates a new instance for each test, so this reinitialises the database before every
    /// test and no test sees another's changes.
    /// </summary>
    public DataTests()
    {
        using (var context = new RainbowContext()) context.Database.Initialize(true);
    }

    /// <summary>
    /// Values in each row go in the order CUSTNO, CUSTCATEGORY, NAME1, NAME2, ZIPCODE. Any position
    /// past a row's length gets "1010", and ID is the row's position plus one. For example, the
    /// second row with four values gets ID 2 and zip "1010".
    /// </summary>
    static void SetMinifakturaRows(params object[][] rows)
    {
        using (var fb = new FbConnection(ConfigurationManager.ConnectionStrings["minifakturaConnection"].ConnectionString))
        {
            fb.Open();
            new FbCommand("DELETE FROM BAS_CUSTOMERS", fb).ExecuteNonQuery();
            for (int i = 0; i < rows.Length; i++)
            {
                var cmd = new FbCommand("INSERT INTO BAS_CUSTOMERS (ID, CUSTNO, CUSTCATEGORY, NAME1, NAME2, ZIPCODE, CITY) VALUES (@id, @no, @cat, @n1, @n2, @zip, 'Wien')", fb);
                cmd.Parameters.AddWithValue("@id", i + 1);
                // The indexed Select pairs each parameter name with its position j in the row.
                foreach (var p in new[] { "@no", "@cat", "@n1", "@n2", "@zip" }.Select((n, j) => new { n, j }))
                    cmd.Parameters.AddWithValue(p.n, p.j < rows[i].Length ? rows[i][p.j] : "1010");
                cmd.ExecuteNonQuery();
            }
        }
    }

    [Fact]
    public void Initializer_SeedsCustomersWithTheirData()
    {
        using (var context = new RainbowContext())
        {
            // Ordering by Number puts "00001" first, which fixes what customers[0] and
            // customers[1] refer to below.
            var customers = context.Customers.Include(c => c.Domains).Include(c => c.Projects).OrderBy(c => c.Number).ToList();
            Assert.Equal(new[] { "00001 Corporate", "00002 Contracted" }, customers.Select(c => c.Number + " " + c.Type));
            Assert.Equal(new[] { "hostingfirm.example", "webspace.example" }, customers[0].Domains.Select(d => d.Name).OrderBy(n => n));
            Assert.Equal("sampleengineering.example", customers[1].Domains.Single().Name);
            // Every seeded domain refers to the same registrar through its bare RegistrarId.
            Assert.All(context.Domains.ToList(), d => Assert.Equal("Sample Registrar", context.Registrars.Find(d.RegistrarId).Name));
            Assert.Equal(new[] { "Website www.hostingfirm.example", "Website www.sampleengineering.example" }, customers.Select(c => c.Projects.Single().Name));
            var project = customers[0].Projects.Single();
            // TimeSheetEntries and Tickets were not included, so these reads load lazily inside
            // the still-open context.
            Assert.Equal(TimeSpan.FromMinutes(30), project.TimeSheetEntries.Single().Duration);
            Assert.Equal(new[] { "Testticket 1:Assigned/P2/Normal:1", "Testticket 2:Assigned/P3/Critical:0" },
                project.Tickets.OrderBy(t => t.Title).Select(t => t.Title + ":" + t.Status + "/" + t.Priority + "/" + t.Severity + ":" + t.Responses.Count));
            Assert.Equal(new[] { "sv2.hostingfirm.example 203.0.113.45", "sv16.hostingfirm.example 203.0.113.17", "sv21.hostingfirm.example 203.0.113.192" },
                context.Servers.Include(s => s.IpAddresses).OrderBy(s => s.Id).ToList().Select(s => s.HostName + " " + s.IpAddresses.Single().Address));
        }
    }

    [Fact]
    public void Repositories_FindSeedDataByTheirKeys()
    {
        var uow = new UnitOfWork();
        Assert.Equal("Hostingfirm GmbH", uow.Customers.GetByNumber("00001").CompanyName);
        Assert.Equal("00002", uow.Customers.GetByCompanyName("Sample Engineering KG").Number);
        Assert.Equal("Sample Engineering KG", uow.Domains.GetByName("sampleengineering.example").Customer.CompanyName);
        Assert.Equal("00001", uow.Projects.GetByName("Website www.hostingfirm.example").Customer.Number);
        var registrar = uow.Registrars.GetByName("Sample Registrar");
        Assert.True(uow.Registrars.IsInUse(registrar.Id));
        // Assumes no registrar exists with the next key, so IsInUse must be false for it.
        Assert.False(uow.Registrars.IsInUse(registrar.Id + 1));
        Assert.Equal("Xen", uow.Servers.GetByHostName("sv21.hostingfirm.example").HardwareDescription);
        Assert.Equal("Arbeit an Rainbow", uow.TimeSheetEntries.List().Single().Description);
        Assert.Equal(2, uow.Tickets.List().Count());
        Assert.Equal("Testticket 1", uow.TicketResponses.List().Single().Ticket.Title);
        // Seeding creates no users.
        Assert.Empty(uow.Users);
        // The owner reaches its domain only through its Domains collection, and the reseller only
        // through Domain.Reseller. Saving both must fill CustomerId and ResellerId from those
        // links.
        var reseller = new Customer { Number = "00003", CompanyName = "Reseller" };
        var owner = new Customer { Number = "00004", CompanyName = "Owner" };
        owner.Domains.Add(new Domain { Name = "owner.example", Reseller = reseller, RegistrarId = registrar.Id });
        uow.Customers.Add(reseller);
        uow.Customers.Add(owner);
        uow.SaveChanges();
        // A fresh UnitOfWork reads from the database rather than from the first unit's tracked
        // objects.
        Assert.Equal("00004", new UnitOfWork().Domains.GetByName("owner.example").Customer.Number);
    }

    [Fact]
    public void Lookups_GiveNullWhenNothingMatchesAndThrowOnDuplicates()
    {
        var uow = new UnitOfWork();
        Assert.Null(uow.Customers.GetByNumber("99999"));
        // GetById gives null for a missing key, while Delete with the same key throws
        // ArgumentNullException.
        Assert.Null(uow.Customers.GetById(999));
        Assert.Throws<ArgumentNullException>(() => uow.Customers.Delete(999));
        // Adds a duplicate company name and a duplicate project name. GetByCompanyName still
        // returns a match, but GetByName on projects throws InvalidOperationException.
        uow.Customers.Add(new Customer { Number = "00003", CompanyName = "Sample Engineering KG" });
        // CustomerId = 1 assumes the first seeded customer got key 1.
        uow.Projects.Add(new Project { Name = "Website www.hostingfirm.example", DirectoryName = "x", CustomerId = 1 });
        uow.SaveChanges();
        Assert.Equal("Sample Engineering KG", uow.Customers.GetByCompanyName("Sample Engineering KG").CompanyName);
        Assert.Throws<InvalidOperationException>(() => uow.Projects.GetByName("Website www.hostingfirm.example"));
    }

    [Fact]
    public void GenericRepository_AddsUpdatesAndDeletesWithAuditTimes()
    {
        var before = DateTime.Now.AddSeconds(-2);
        int id;
        using (var uow = new UnitOfWork()) // Dispose discards what was not saved
        {
            var registrar = new Registrar { Name = "Second Registrar" };
            uow.Registrars.Add(registrar);
            uow.SaveChanges();
            id = registrar.Id;
            // The registrar was built without times, so Add or SaveChanges sets Created and
            // LastModified itself.
            Assert.True(registrar.Created > before && registrar.LastModified >= registrar.Created);
            registrar.Name = "Renamed Registrar";
            // Update is called without SaveChanges, so leaving the using block drops the rename;
            // the "Second Registrar" check below confirms this.
            uow.Registrars.Update(registrar);
        }
        var created = new UnitOfWork().Registrars.GetById(id).Created;
        // Waiting over a second makes the next LastModified strictly later than Created, even if
        // stored times are cut to whole seconds.
        System.Threading.Thread.Sleep(1100);
        var uow2 = new UnitOfWork();
        var loaded = uow2.Registrars.GetById(id);
        Assert.Equal("Second Registrar", loaded.Name);
        loaded.Name = "Third Registrar";
        uow2.Registrars.Update(loaded);
        uow2.SaveChanges();
        loaded = new UnitOfWork().Registrars.GetByName("Third Registrar");
        // Update must keep Created unchanged and move only LastModified.
        Assert.Equal(created, loaded.Created);
        Assert.True(loaded.LastModified > created);
        var uow3 = new UnitOfWork();
        uow3.Registrars.Delete(id);
        uow3.SaveChanges();
        Assert.Null(new UnitOfWork().Registrars.GetById(id));
    }

    [Fact]
    public void SyncCustomers_InsertsNewNumbersAndUpdatesKnownOnes()
    {
        // Seven rows: two known numbers to update (00001, 00002) and two new ones to insert
        // (10001, 10002). The last three rows have a null number, "0" and a null category, and the
        // counts below show that none of them is inserted or updated.
        SetMinifakturaRows(
            new object[] { "00001", 1, "Hostingfirm", "AG" },
            new object[] { "10001", 1, "Alpenglühen", "GmbH" },
            new object[] { "10002", 2, "Sample", null },
            new object[] { "00002", 7, "Sample Engineering", "OG" },
            new object[] { null, 1, "No number", null },
            new object[] { "0", 1, "Zero", null },
            new object[] { "10003", null, "No category", null });
        int inserted, updated;
        Handler.SyncCustomers(out inserted, out updated);
        Assert.Equal(2, inserted);
        Assert.Equal(2, updated);
        var customers = new UnitOfWork().Customers.List().OrderBy(c => c.Number).ToList();
        // CompanyName becomes NAME1 and NAME2 joined by a space, or NAME1 alone when NAME2 is
        // null, so "Sample" with null gives "Sample". Known customers keep their DirectoryName,
        // new ones get their CompanyName, and City comes from the source.
        Assert.Equal(new[] { "00001 Corporate Hostingfirm AG Hostingfirm GmbH Wien", "00002 Contracted Sample Engineering OG Sample Engineering KG Wien",
            "10001 Corporate Alpenglühen GmbH Alpenglühen GmbH Wien", "10002 Contracted Sample Sample Wien" },
            customers.Select(c => c.Number + " " + c.Type + " " + c.CompanyName + " " + c.DirectoryName + " " + c.City));
    }

    [Fact]
    public void SyncCustomers_StopsAtAnInvalidRowKeepingEarlierOnes()
    {
        // The second row's 11-character zip fails validation. The first row is still stored
        // afterwards, so earlier rows are committed before the failing one.
        SetMinifakturaRows(new object[] { "10001", 1, "Alpenglühen", null }, new object[] { "10002", 1, "Long zip", null, "12345678901" });
        int inserted = 0, updated = 0;
        Assert.Throws<DbEntityValidationException>(() => Handler.SyncCustomers(out inserted, out updated));
        Assert.NotNull(new UnitOfWork().Customers.GetByNumber("10001"));
        Assert.Null(new UnitOfWork().Customers.GetByNumber("10002"));
    }
}
