// Stands in for MariaDB support that MySql.Data 6.9.5 lacks: it knows the charset "utf8", not MariaDB's
// name "utf8mb3" for it. Registered as codeConfigurationType of the entityFramework section.
using System.Collections;
using System.Reflection;
using System.Runtime.CompilerServices;
using MySql.Data.MySqlClient;

namespace MariaDbAdapter
{
    public class MariaDbEFConfiguration : MySql.Data.Entity.MySqlEFConfiguration
    {
        static MariaDbEFConfiguration()
        {
            var t = typeof(MySqlConnection).Assembly.GetType("MySql.Data.MySqlClient.CharSetMap", true);
            RuntimeHelpers.RunClassConstructor(t.TypeHandle);
            foreach (var name in new[] { "mapping", "maxLengths" })
            {
                var map = (IDictionary)t.GetField(name, BindingFlags.NonPublic | BindingFlags.Static).GetValue(null);
                if (map != null) lock (map) if (!map.Contains("utf8mb3") && map.Contains("utf8")) map.Add("utf8mb3", map["utf8"]);
            }
        }
    }
}
