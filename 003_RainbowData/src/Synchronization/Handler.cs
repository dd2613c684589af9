/*
 * Copies customers from an external Firebird database into this application's store. Each source
 * row that has a category and a positive customer number either inserts a new customer or
 * overwrites the one with the same number. Rows are read in ID order, and the two out counters
 * report how many rows took each path.
 */
using System;
using System.Configuration;
using System.Data;
using System.Linq;
using FirebirdSql.Data.FirebirdClient;
using log4net;
using Rainbow.Models;
using Rainbow.Tools;

namespace Rainbow.Data.Synchronization
{
    /// <summary>
    /// Handler handles the synchronisastion of customers from a Minifaktura database with our Rainbow database.
    /// </summary>
    public static class Handler
    {
        private static readonly ILog Logger = LogManager.GetLogger(typeof(Handler));

        public static void SyncCustomers(out int numInserted, out int numUpdated)
        {
            numInserted = 0;
            numUpdated = 0;

            using (var unitOfWork = new UnitOfWork())
            {
                var connectionString =
                    ConfigurationManager.ConnectionStrings["minifakturaConnection"].ConnectionString;
                using (FbConnection connection = new FbConnection(connectionString))
                {
                    connection.Open();

                    FbCommand command = connection.CreateCommand();
                    command.CommandText = "SELECT * FROM BAS_CUSTOMERS WHERE CUSTCATEGORY IS NOT NULL ORDER BY ID";

                    IDataReader dr = command.ExecuteReader();
                    while (dr.Read())
                    {
                        // Rows whose number is null or not above zero, such as 0 or -3, are
                        // skipped; a value Convert cannot read as a number throws and stops the
                        // sync.
                        if ((dr["CUSTNO"] == DBNull.Value ? 0 : Convert.ToInt32(dr["CUSTNO"])) > 0)
                        {
                            // The number is kept in the source's text form, so source 1 becomes
                            // "1" and matches a stored "1" but not "00001".
                            var number = dr["CUSTNO"].ToString();
                            // A null NAME2 joins as empty text, so NAME1 "A" with no NAME2 gives
                            // "A" after trimming.
                            string name = (dr["NAME1"] + " " + dr["NAME2"]).Trim();
                            // ToString turns database nulls into empty strings, so missing fields
                            // are stored as empty rather than null.
                            string street = dr["STREET"].ToString();
                            string country = dr["COUNTRY"].ToString();
                            string zip = dr["ZIPCODE"].ToString();
                            string city = dr["CITY"].ToString();
                            string phone = dr["PHONE1"].ToString();
                            string fax = dr["FAX"].ToString();
                            string email = dr["EMAIL"].ToString();
                            // Category 1 marks a corporate customer; every other value is treated
                            // as contracted.
                            bool corporate = (Convert.ToInt32(dr["CUSTCATEGORY"]) == 1);

                            // Existence is decided by number alone; because each row is saved
                            // before the next is read, a later source row with the same number
                            // takes the update path.
                            if (unitOfWork.Customers.List().Count(c => c.Number == number) == 0)
                            {
                                Logger.Info("Inserting customer " + number);
                                // The directory name comes from the company name only on insert;
                                // the update path leaves it unchanged.
                                var customer = new Customer
                                                 {
                                                     Number = number,
                                                     Type = corporate ? CustomerType.Corporate : CustomerType.Contracted,
                                                     CompanyName = name,
                                                     DirectoryName = name.MakeValidFileNameName(),
                                                     StreetAddress = street,
                                                     Zip = zip,
                                                     City = city,
                                                     Country = country,
                                                     Phone = phone,
                                                     Fax = fax,
                                                     Email = email,
                                                 };
                                unitOfWork.Customers.Add(customer);

                                numInserted++;
                            }
                            else
                            {
                                Logger.Info("Updating customer " + number);
                                // The customer is loaded through the context, so the assignments
                                // below are tracked and written by the save without calling
                                // Update.
                                var customer = unitOfWork.Customers.GetByNumber(number);
                                if (customer != null)
                                {
                                    customer.Type = corporate ? CustomerType.Corporate : CustomerType.Contracted;
                                    customer.CompanyName = name;
                                    customer.StreetAddress = street;
                                    customer.Zip = zip;
                                    customer.City = city;
                                    customer.Country = country;
                                    customer.Phone = phone;
                                    customer.Fax = fax;
                                    customer.Email = email;
                                }

                                numUpdated++;
                            }

                            // Each row is saved before the next is read, so earlier rows stay
                            // stored if a later one fails.
                            unitOfWork.SaveChanges();
                        }
                    }
                }
            }
        }
    }
}
