/*
 * Drops and recreates the database on each initialization of the context, then fills it with
 * sample data: one registrar, two customers with domains and projects, a time entry and tickets
 * for one project, and three servers with one IP address each. Child objects are attached through
 * their parents' navigation collections rather than their own sets, and Entity Framework inserts
 * them because their parents are tracked. The data goes in three batches; the servers are written
 * by the save the initializer runs after Seed returns.
 */
using System;
using System.Data.Entity;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class CustomDatabaseInitializer :
        DropCreateDatabaseAlways<RainbowContext>
    {
        /// <summary>
        /// Any of these entities that implement IAuditInfo get their timestamps from the context's
        /// SaveChanges override.
        /// </summary>
        protected override void Seed(RainbowContext context)
        {
            var registrar = new Registrar
            {
                Name = "Sample Registrar",
            };
            // This is the only registrar created, and every domain below is linked to it,
            // including the second customer's.
            context.Registrars.Add(registrar);

            var customer = new Customer
            {
                Number = "00001",
                Type = CustomerType.Corporate,
                CompanyName = "Hostingfirm GmbH",
                DirectoryName = "Hostingfirm GmbH",
                StreetAddress = @"Musterstraße 1",
                Zip = "6020",
                City = "Innsbruck",
                Country = "Österreich",
                Email = "info@hostingfirm.example",
            };
            context.Customers.Add(customer);

            var domain = new Domain
            {
                Name = "hostingfirm.example",
                Active = true,
                ReservationStart = new DateTime(1999, 08, 14),
                ReservationEnd = new DateTime(1999, 09, 14),
            };
            // Linking the domain through both the customer's and the registrar's collection fills
            // in both foreign keys when changes are detected on save.
            customer.Domains.Add(domain);
            registrar.Domains.Add(domain);

            domain = new Domain
            {
                Name = "webspace.example",
                Active = true,
                ReservationStart = new DateTime(1999, 09, 16),
                ReservationEnd = new DateTime(1999, 10, 17),
            };
            customer.Domains.Add(domain);
            registrar.Domains.Add(domain);

            // Setting Customer and also adding to the customer's Projects collection relates the
            // same pair twice; either one alone would link them.
            var project = new Project
            {
                Name = "Website www.hostingfirm.example",
                Description = "Testbeschreibung",
                DirectoryName = "Website www.hostingfirm.example",
                Customer = customer,
                Deadline = new DateTime(2013, 10, 08),
                FlatRate = true,
                Active = true,
            };
            customer.Projects.Add(project);

            // Both times come from the clock at seeding, giving a 30-minute entry that ends when
            // the seed runs; seeding at 10:00 records 09:30 to 10:00.
            var timesheetEntry = new TimeSheetEntry
            {
                Project = project,
                StartTime = DateTime.Now.AddMinutes(-30),
                EndTime = DateTime.Now,
                Description = "Arbeit an Rainbow",
            };
            project.TimeSheetEntries.Add(timesheetEntry);

            var ticket = new Ticket
                {
                    Project = project,
                    Title = "Testticket 1",
                    Description = "Das ist eine Testbeschreibung für Testticket 1",
                    Status = TicketStatus.Assigned,
                    Priority = TicketPriority.P2,
                    Severity = TicketSeverity.Normal,
                };
            project.Tickets.Add(ticket);

            var response = new TicketResponse()
                {
                    Ticket = ticket,
                    Description = "Das ist eine Antwort auf Testticket 1",
                };
            ticket.Responses.Add(response);

            ticket = new Ticket
            {
                Project = project,
                Title = "Testticket 2",
                Description = "Das ist eine Testbeschreibung für Testticket 2",
                Status = TicketStatus.Assigned,
                Priority = TicketPriority.P3,
                Severity = TicketSeverity.Critical,
            };
            project.Tickets.Add(ticket);

            // The first save writes the registrar, the first customer and everything reachable
            // from them, so the registrar has a key before the second customer's domain is linked
            // to it.
            context.SaveChanges();

            customer = new Customer
            {
                Number = "00002",
                Type = CustomerType.Contracted,
                CompanyName = "Sample Engineering KG",
                DirectoryName = "Sample Engineering KG",
                StreetAddress = @"Beispielweg 2",
                Zip = "6020",
                City = "Innsbruck",
                Country = "Österreich",
                Email = "office@sampleengineering.example",
            };
            context.Customers.Add(customer);

            domain = new Domain
            {
                Name = "sampleengineering.example",
                Active = true,
                ReservationStart = new DateTime(1998, 03, 01),
                ReservationEnd = new DateTime(1999, 03, 01),
            };
            customer.Domains.Add(domain);
            // The registrar is already saved and still tracked, so this link gives the new domain
            // the existing registrar's key.
            registrar.Domains.Add(domain);

            project = new Project
            {
                Name = "Website www.sampleengineering.example",
                DirectoryName = "Website www.sampleengineering.example",
                Customer = customer,
                Active = true,
            };
            customer.Projects.Add(project);

            // Only the second customer's graph is written here, because the earlier objects became
            // unchanged after the first save.
            context.SaveChanges();

            var server = new Server
            {
                HostName = "sv2.hostingfirm.example",
                OperatingSystem = "Windows Server 2003 Web Edition",
                HardwareDescription = "VMWare",
            };
            // The IP address is added through its server and inserted along with it.
            server.IpAddresses.Add(new IpAddress {Address = "203.0.113.45"});
            context.Servers.Add(server);

            server = new Server
            {
                HostName = "sv16.hostingfirm.example",
                OperatingSystem = "Windows Server 2008 Web Edition",
                HardwareDescription = "VMWare",
            };
            server.IpAddresses.Add(new IpAddress {Address = "203.0.113.17"});
            context.Servers.Add(server);

            server = new Server
            {
                HostName = "sv21.hostingfirm.example",
                OperatingSystem = "Ubuntu",
                HardwareDescription = "Xen",
            };
            server.IpAddresses.Add(new IpAddress { Address = "203.0.113.192" });
            context.Servers.Add(server);

            // Called last; the base implementation adds no data of its own.
            base.Seed(context);
        }
    }
}
