/*
 * Implements the unit of work over one RainbowContext. Each repository property builds its
 * repository on first access, hands it the shared context, and returns that same instance
 * afterwards. The Users set is read straight from the context. Pending changes are written only
 * when SaveChanges runs, and Dispose ends the context, so callers must save before leaving the
 * using block.
 */
using Rainbow.Models;
using System.Data.Entity;

namespace Rainbow.Data
{
    public class UnitOfWork : IUnitOfWork
    {
        /// <summary>
        /// Created with the unit and never replaced; the context is disposed with the unit.
        /// </summary>
        private readonly RainbowContext _context = new RainbowContext();

        /// <summary>
        /// Each of these fields stays null until its property is first read, then keeps that
        /// repository for the life of the unit.
        /// </summary>
        private ICustomersRepository _customers;
        private IDomainsRepository _domains;
        private IRegistrarsRepository _registrars;
        private IServersRepository _servers;
        private IProjectsRepository _projects;
        private ITimeSheetEntriesRepository _timeSheetEntries;
        private ITicketsRepository _tickets;
        private ITicketResponsesRepository _ticketResponses;

        /// <summary>
        /// Disposing releases the context and discards pending changes, so a using block that
        /// exits on an exception saves nothing that was not already committed by SaveChanges.
        /// </summary>
        public void Dispose()
        {
            _context.Dispose();
        }

        public void SaveChanges()
        {
            // This writes every pending change the shared context tracks, whether it was made
            // through any repository or through Users, in one call.
            _context.SaveChanges();
        }

        public ICustomersRepository Customers
        {
            // On the first read the field is null, so the assignment builds the repository and
            // yields it. Later reads return the cached object, so two reads give the same
            // instance.
            get { return _customers ?? (_customers = new CustomersRepository(_context)); }
        }
        public IDomainsRepository Domains
        {
            get { return _domains ?? (_domains = new DomainsRepository(_context)); }
        }
        public IRegistrarsRepository Registrars
        {
            get { return _registrars ?? (_registrars = new RegistrarsRepository(_context)); }
        }
        public IServersRepository Servers
        {
            get { return _servers ?? (_servers = new ServersRepository(_context)); }
        }
        public IProjectsRepository Projects
        {
            get { return _projects ?? (_projects = new ProjectsRepository(_context)); }
        }
        public ITimeSheetEntriesRepository TimeSheetEntries
        {
            get { return _timeSheetEntries ?? (_timeSheetEntries = new TimeSheetEntriesRepository(_context)); }
        }
        public ITicketsRepository Tickets
        {
            get { return _tickets ?? (_tickets = new TicketsRepository(_context)); }
        }
        public ITicketResponsesRepository TicketResponses
        {
            get { return _ticketResponses ?? (_ticketResponses = new TicketResponsesRepository(_context)); }
        }
        
        public IDbSet<ApplicationUser> Users
        {
            // This set is neither cached nor wrapped in a repository. It is the context's own set,
            // so changes made here are saved by the same SaveChanges.
            get { return _context.Users; }
        }
    }
}
