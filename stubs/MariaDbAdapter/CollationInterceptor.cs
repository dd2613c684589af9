// Stands in for MariaDB support that MySql.Data 6.9.5 lacks: MariaDB >= 10.10 lists collations whose Id is
// NULL, which the driver cannot read. Named in the connection string (CommandInterceptors=...).
using System.Data;
using MySql.Data.MySqlClient;

namespace MariaDbAdapter
{
    public class CollationInterceptor : BaseCommandInterceptor
    {
        public override bool ExecuteReader(string sql, CommandBehavior behavior, ref MySqlDataReader returnValue)
        {
            if (sql != "SHOW COLLATION") return false;
            returnValue = new MySqlCommand("SHOW COLLATION WHERE Id IS NOT NULL", ActiveConnection).ExecuteReader(behavior);
            return true;
        }
    }
}
