/*
 * Gathers one repository per entity type, the user set and a single save behind one disposable
 * object. Callers change data through these members, then call SaveChanges before disposing to
 * keep the changes.
 */
using Rainbow.Models;
using System;
using System.Data.Entity;

namespace Rainbow.Data
{
    public interface IUnitOfWork : IDisposable
    {
        void SaveChanges();
        ICustomersRepository Customers { get; }
        IDomainsRepository Domains { get; }
        IRegistrarsRepository Registrars { get; }
        IServersRepository Servers { get; }
        IProjectsRepository Projects { get; }
        ITimeSheetEntriesRepository TimeSheetEntries { get; }
        ITicketsRepository Tickets { get; }
        ITicketResponsesRepository TicketResponses { get; }

        IDbSet<ApplicationUser> Users { get; }
    }
}
