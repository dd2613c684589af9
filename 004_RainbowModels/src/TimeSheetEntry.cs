/*
 * Records time a user spent on a project, with optional start and end times, a description,
 * internal comments, an hourly rate, the NotClearable flag and audit fields. Duration and UserName
 * have no setters; both are computed from these fields each time they are read.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace Rainbow.Models
{
    public class TimeSheetEntry : IAuditInfo
    {
        public int Id { get; set; }

        [Display(Name = "Projekt")]
        public int ProjectId { get; set; }
        public virtual Project Project { get; set; }

        [Required]
        [Display(Name = "Benutzer")]
        public int UserId { get; set; }
        public virtual ApplicationUser User { get; set; }

        [Display(Name = "Beschreibung")]
        public string Description { get; set; }

        [Display(Name = "Startzeit")]
        [DataType(DataType.DateTime)]
        public DateTime? StartTime { get; set; }
        
        [DataType(DataType.DateTime)]
        [Display(Name = "Endzeit")]
        public DateTime? EndTime { get; set; }

        [Display(Name = "Interne Bemerkungen")]
        public string InternalComments { get; set; }

        /// <summary>
        /// Nullable, so an entry may carry no rate of its own.
        /// </summary>
        [Display(Name = "Stundensatz")]
        public decimal? HourlyRate { get; set; }

        [Display(Name = "Nicht verrechenbar")]
        public bool NotClearable { get; set; }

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

        [Display(Name = "Dauer")]
        public TimeSpan Duration
        {
            get
            {
                // Both ends must be set, else the result is Zero. For example, 09:00 to 11:30
                // gives 2:30, and an end before the start gives a negative span.
                if (StartTime != null && EndTime != null)
                {
                    return EndTime.Value - StartTime.Value;
                }
                else
                    return TimeSpan.Zero;
            }
        }

        public string UserName
        {
            get
            {
                // Returns a dash instead of throwing when User is null.
                return User == null ? "-" : User.UserName;
            }
        }
    }
}
