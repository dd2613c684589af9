/*
 * Holds one customer's address and contact data, each with a German display label, plus the four
 * audit fields of IAuditInfo. The two collections link the customer to the Domain and Project rows
 * that point back at it.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace Rainbow.Models
{
    /// <summary>
    /// A customer owns its domains and projects; Number is the key shared with the Minifaktura import.
    /// </summary>
    public class Customer : IAuditInfo
    {
        /// <summary>
        /// Both collections start empty, so callers can add domains or projects to a new, unsaved
        /// customer. The data tests call owner.Domains.Add before saving.
        /// </summary>
        public Customer()
        {
            Domains = new List<Domain>();
            Projects = new List<Project>();
        }

        [Key]
        public int Id { get; set; }

        /// <summary>
        /// Kept as a string so leading zeros survive. "00001" and "1" are different numbers, and
        /// the sync tests match on the exact text.
        /// </summary>
        [Display(Name = "Kundennummer")]
        public string Number { get; set; }

        [Display(Name = "Typ")]
        public CustomerType Type { get; set; }

        [Display(Name = "Firma")]
        public string CompanyName { get; set; }

        [Display(Name = "Verzeichnisname")]
        public string DirectoryName { get; set; }

        [Display(Name = "Straße")]
        public string StreetAddress { get; set; }

        [Display(Name = "PLZ")]
        public string Zip { get; set; }

        [Display(Name = "Ort")]
        public string City { get; set; }

        [Display(Name = "Land")]
        public string Country { get; set; }

        [Display(Name = "Telefon")]
        public string Phone { get; set; }

        [Display(Name = "Fax")]
        public string Fax { get; set; }

        [Display(Name = "E-Mail")]
        public string Email { get; set; }

        /// <summary>
        /// Being virtual lets Entity Framework proxies load these on first access. The example
        /// program reads c.Domains and c.Projects without any Include.
        /// </summary>
        public virtual ICollection<Domain> Domains { get; set; }
        public virtual ICollection<Project> Projects { get; set; }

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
