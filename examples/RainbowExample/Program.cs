/*
 * Rebuilds the Rainbow database and prints its customers, tickets, servers and counts. It then
 * replaces the Firebird customer table with three sample rows, runs the customer sync and prints
 * how many customers it inserted and updated.
 */
using System;
using System.Configuration;
using System.Data.Entity;
using System.Linq;
using FirebirdSql.Data.FirebirdClient;
using Rainbow.Data;
using Rainbow.Data.Synchronization;

// The data layer's example: create and seed the database, list it, sync customers from Minifaktura.
class Program
{
    static void Main()
    {
        // Initialize(true) runs the configured initializer even if it already ran in this process,
        // so the listings below see freshly prepared data.
        using (var context = new RainbowContext()) context.Database.Initialize(true);

        var uow = new UnitOfWork();
        // ToList ends the query before printing; each customer's Domains and Projects are read
        // afterwards, one customer at a time.
        foreach (var c in uow.Customers.List().OrderBy(c => c.Number).ToList())
            Console.WriteLine("Customer {0} {1} {2}: domains {3}; projects {4}", c.Number, c.Type, c.CompanyName,
                string.Join(", ", c.Domains.Select(d => d.Name)), string.Join(", ", c.Projects.Select(p => p.Name)));
        foreach (var t in uow.Tickets.List().ToList())
            Console.WriteLine("Ticket {0} {1}/{2}/{3} responses={4}", t.Title, t.Status, t.Priority, t.Severity, t.Responses.Count);
        // Include loads each server's addresses in the same query as the servers.
        foreach (var s in uow.Servers.List().Include("IpAddresses").ToList())
            Console.WriteLine("Server {0} {1}", s.HostName, string.Join(", ", s.IpAddresses.Select(a => a.Address)));
        Console.WriteLine("Time sheet entries: {0}, ticket responses: {1}, users: {2}",
            uow.TimeSheetEntries.List().Count(), uow.TicketResponses.List().Count(), uow.Users.Count());

        using (var fb = new FbConnection(ConfigurationManager.ConnectionStrings["minifakturaConnection"].ConnectionString))
        {
            fb.Open();
            // Emptying the table first makes these three inserts the only source rows, so repeated
            // runs give the sync the same input.
            new FbCommand("DELETE FROM BAS_CUSTOMERS", fb).ExecuteNonQuery();
            // The rows vary on purpose: one has a null NAME2, and one has a null CUSTNO.
            var rows = new[] {
                new object[] { 1, "00001", 1, "Hostingfirm", "GmbH" },
                new object[] { 2, "10002", 2, "Alpenglühen", null },
                new object[] { 3, null, 1, "Ohne Nummer", null } };
            foreach (var r in rows)
            {
                var cmd = new FbCommand("INSERT INTO BAS_CUSTOMERS (ID, CUSTNO, CUSTCATEGORY, NAME1, NAME2, CITY) VALUES (@id, @no, @cat, @n1, @n2, 'Innsbruck')", fb);
                cmd.Parameters.AddWithValue("@id", r[0]);
                cmd.Parameters.AddWithValue("@no", r[1]);
                cmd.Parameters.AddWithValue("@cat", r[2]);
                cmd.Parameters.AddWithValue("@n1", r[3]);
                cmd.Parameters.AddWithValue("@n2", r[4]);
                cmd.ExecuteNonQuery();
            }
        }
        int inserted, updated;
        // Both counts come back through out parameters, so they are declared just above.
        Handler.SyncCustomers(out inserted, out updated);
        Console.WriteLine("SyncCustomers: inserted={0} updated={1}", inserted, updated);
    }
}
