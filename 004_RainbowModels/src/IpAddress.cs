/*
 * Holds one address string plus the audit fields. Because Address is Required, validation rejects
 * a null or empty value.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace Rainbow.Models
{
    /// <summary>
    /// One address of a server, stored through Server.IpAddresses.
    /// </summary>
    public class IpAddress : IAuditInfo
    {
        [Key]
        public int Id { get; set; }

        /// <summary>
        /// A plain string with no format check, so any non-empty text passes validation.
        /// </summary>
        [Required]
        [Display(Name = "Adresse")]
        public string Address { get; set; }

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
