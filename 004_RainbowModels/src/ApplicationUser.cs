using Microsoft.AspNet.Identity.EntityFramework;

namespace Rainbow.Models
{
    /// <summary>
    /// The user of tickets and time sheet entries; everything it needs comes from IdentityUser.
    /// </summary>
    public class ApplicationUser : IdentityUser
    {
    }
}
