/*
 * Holds one reply to a ticket: its description plus the IAuditInfo fields, linked to its parent
 * through TicketId and the Ticket reference.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace Rainbow.Models
{
    public class TicketResponse : IAuditInfo
    {
        public int Id { get; set; }
        
        /// <summary>
        /// Identifies the parent ticket; on the Ticket side, its replies are gathered in Responses.
        /// </summary>
        [Display(Name = "Ticket")]
        public int TicketId { get; set; }
        public virtual Ticket Ticket { get; set; }

        [Display(Name = "Beschreibung")]
        public string Description { get; set; }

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
    }
}
