/*
 * Stores a domain name with an active flag and a reservation period. It links to a registrar by a
 * bare key and to two customers, owner and reseller, by separate foreign keys.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace Rainbow.Models
{
    /// <summary>
    /// A domain belongs to a customer, is sold through a reseller (also a customer) and is registered at a registrar.
    /// </summary>
    public class Domain : IAuditInfo
    {
        [Key]
        public int Id { get; set; }

        [Required]
        public string Name { get; set; }

        [Display(Name = "Aktiv")]
        public bool Active { get; set; }

        [Display(Name = "Reservierung ab")]
        public DateTime ReservationStart { get; set; }

        [Display(Name = "Reservierung bis")]
        public DateTime ReservationEnd { get; set; }

        /// <summary>
        /// No navigation property goes with this key, so the tests resolve it with Registrars.Find.
        /// </summary>
        public int RegistrarId { get; set; }

        public int CustomerId { get; set; }
        public virtual Customer Customer { get; set; }

        /// <summary>
        /// This key points at Customer just as CustomerId does. A test saves a domain with only
        /// Reseller set and reaches its owner through the owner's Domains collection.
        /// </summary>
        public int ResellerId { get; set; }
        public virtual Customer Reseller { get; set; }

        [Required]
        [Display(Name = "Erstellt")]
        public DateTime Created { get; set; }

        [Display(Name = "Erstellt von")]
        public string CreatedBy { get; set; }

        [Required]
        [Display(Name = "Geändert")]
        public DateTime LastModified { get; set; }

        [Display(Name = "Geändert von")]
        public string LastModifiedBy { get; set; }
    }
}
