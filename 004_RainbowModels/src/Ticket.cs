/*
 * Models a ticket raised against a project, with title, description, assignee, status, priority,
 * severity, audit fields and a list of responses. Three static methods each build a fresh
 * dictionary that maps integer keys to display text for status, priority and severity. The keys
 * start at 0 and follow the order in which the matching enum members are declared. Casting a
 * Status, Priority or Severity value to int therefore looks up its text.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace Rainbow.Models
{
    public class Ticket : IAuditInfo
    {
        /// <summary>
        /// Starts Responses empty, so replies can be added to a new ticket without a null check.
        /// </summary>
        public Ticket()
        {
            Responses = new List<TicketResponse>();
        }

        public int Id { get; set; }

        [Required]
        [Display(Name = "Titel")]
        public string Title { get; set; }

        [Display(Name = "Beschreibung")]
        public string Description { get; set; }

        /// <summary>
        /// Carries no Required attribute, so an unassigned ticket can leave this null.
        /// </summary>
        [Display(Name = "Zugewiesen an")]
        public ApplicationUser AssignedTo { get; set; }

        [Display(Name = "Status")]
        [Required]
        public TicketStatus Status { get; set; }

        [Required]
        [Display(Name = "Priorität")]
        public TicketPriority Priority { get; set; }

        [Display(Name = "Schweregrad")]
        [Required]
        public TicketSeverity Severity { get; set; }

        [Required]
        [Display(Name = "Projekt")]
        public int ProjectId { get; set; }
        public virtual Project Project { get; set; }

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
       
        public virtual ICollection<TicketResponse> Responses { get; set; }

        /// <summary>
        /// Keys 0 to 4 line up with TicketStatus Open through Closed. A new dictionary is built on
        /// each call, so a caller may change its copy without affecting others.
        /// </summary>
        public static Dictionary<int, string> GetStatusTextList()
        {
            return new Dictionary<int, string>()
            {
                {0, "Offen"},
                {1, "Zugewiesen"},
                {2, "Behoben"},
                {3, "Abgewiesen"},
                {4, "Geschlossen"},
            };
        }

        /// <summary>
        /// Keys 0 to 2 line up with TicketPriority P1 through P3.
        /// </summary>
        public static Dictionary<int, string> GetPriorityTextList()
        {
            return new Dictionary<int, string>()
            {
                {0, "P1"},
                {1, "P2"},
                {2, "P3"},
            };
        }

        /// <summary>
        /// Seven keys, 0 to 6, one for each TicketSeverity member by position.
        /// </summary>
        public static Dictionary<int, string> GetSeverityTextList()
        {
            return new Dictionary<int, string>()
            {
                {0, "Blockierung"},
                {1, "Kritisch"},
                {2, "Wesentlich"},
                {3, "Normal"},
                {4, "Geringfügig"},
                {5, "Trivial"},
                {6, "Kosmetisch"},
            };
        }
    }
}
