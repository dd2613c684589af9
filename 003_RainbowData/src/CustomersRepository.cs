using System.Data.Entity;
using System.Linq;
using Rainbow.Models;

namespace Rainbow.Data
{
    public class CustomersRepository : GenericRepository<Customer>, ICustomersRepository
    {
        public CustomersRepository(RainbowContext context)
            : base(context)
        {
        }

        public Customer GetByNumber(string number)
        {
            // Throws if the number occurs twice, which the synchronization avoids by inserting
            // only numbers it does not find.
            return Context.Customers.SingleOrDefault(c => c.Number == number);
        }

        public Customer GetByCompanyName(string name)
        {
            // Company names are not kept unique, so a duplicate name returns the first match.
            return Context.Customers.FirstOrDefault(c => c.CompanyName == name);
        }
    }
}
