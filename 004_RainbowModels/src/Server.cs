/*
 * Records a server's host name, operating system, hardware and notes, along with its audit fields.
 * It groups the server's IP addresses, credentials and child servers in three collections.
 * ParentId and OwnerId are nullable, so both links are optional.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using System.ComponentModel.DataAnnotations.Schema;

namespace Rainbow.Models
{
    public class Server : IAuditInfo
    {
        /// <summary>
        /// Creates all three collections empty, so a new server can be filled without null checks.
        /// </summary>
        public Server()
        {
            IpAddresses = new List<IpAddress>();
            Credentials = new List<Credentials>();
            Children = new List<Server>();
        }

        [Key]
        public int Id { get; set; }

        public int? ParentId { get; set; }

        public int? OwnerId { get; set; }


        [Required]
        [Display(Name = "Hostname")]
        public string HostName { get; set; }

        [Display(Name = "Betriebssystem")]
        public string OperatingSystem { get; set; }

        [Display(Name = "Hardwareausstattung")]
        public string HardwareDescription { get; set; }

        [Display(Name = "Anmerkungen")]
        public string Comments { get; set; }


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

        public ICollection<IpAddress> IpAddresses { get; set; }

        public ICollection<Credentials> Credentials { get; set; }

        /// <summary>
        /// Holds servers of this same type, so servers can nest under other servers.
        /// </summary>
        public ICollection<Server> Children { get; set; }
    }
}
