/*
 * Enumerates customer categories; Unspecified, first, is the default value zero.
 */
namespace Rainbow.Models
{
    public enum CustomerType
    {
        Unspecified,
        EndCustomer,
        Reseller,
        Corporate,
        Contracted
    }
}
