/*
 * Describes a customer project with its billing flags, prepaid hours, optional deadline and audit
 * fields, and holds the project's time sheet entries and tickets. The CustomerId key and the
 * Customer reference link it to its customer. GetProjectDirectoryUrl combines the customer's
 * directory name and the project's directory name under a given base path into a file URL.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace Rainbow.Models
{
    public class Project : IAuditInfo
    {
        /// <summary>
        /// Starts both collections empty, so entries and tickets can be added to a new project
        /// without null checks.
        /// </summary>
        public Project()
        {
            TimeSheetEntries = new List<TimeSheetEntry>();
            Tickets = new List<Ticket>();
		}

        [Key]
        public int Id { get; set; }

        [Required]
        public string Name { get; set; }

        [DisplayName("Aktiv")]
        public bool Active { get; set; }

        [Required]
        [DisplayName("Verzeichnisname")]
        public string DirectoryName { get; set; }

        [DisplayName("Beschreibung")]
        public string Description { get; set; }

        [DisplayName("Pauschale Abrechnung")]
        public bool FlatRate { get; set; }

        [DisplayName("Deadline")]
        [DataType(DataType.Date)]
        public DateTime? Deadline { get; set; }

        [Display(Name = "Vorausbezahlte Stunden")]
        public double PrepaidHours { get; set; }

        [ForeignKey("Customer")]
        [Required]
        [DisplayName("Kunde")]
        public int CustomerId { get; set; }
        
        [DisplayName("Kunde")]
        public virtual Customer Customer { get; set; }

        [Display(Name = "Erstellt")]
        [Required]
        public DateTime Created { get; set; }

        [Display(Name = "Erstellt von")]
        public string CreatedBy { get; set; }

        [Required]
        [Display(Name = "Geändert")]
        public DateTime LastModified { get; set; }

        [Display(Name = "Geändert von")]
        public string LastModifiedBy { get; set; }


        public virtual ICollection<TimeSheetEntry> TimeSheetEntries { get; set; }
        public virtual ICollection<Ticket> Tickets { get; set; }

        public string GetProjectDirectoryUrl(string basePath)
        {
            return "file:///" + System.IO.Path.Combine(basePath, this.Customer.DirectoryName, this.DirectoryName).Replace("\\", "/");
        }
    }
}
