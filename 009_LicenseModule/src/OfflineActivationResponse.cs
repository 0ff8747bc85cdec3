/*
 * Holds offline activation details as settable properties: user identity and password, operating
 * system facts, network and machine identifiers, a location, and the serial key, machine code,
 * licence code and token. The class has no behaviour of its own, so every value is set and read by
 * its callers.
 */
using System.Windows.Forms;
using System.Management;
using Microsoft.Win32;
using System.Security.Cryptography;
using System.Security.Principal;

namespace LicenseModule
{
    public class OfflineActivationResponse
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
        public string UserPass { get; set; }
        public string OS { get; set; }
        public string OSVersion { get; set; }
        public string Email { get; set; }
        public string ContactNumber { get; set; }
        public string MacAddress { get; set; }
        public string MachineName { get; set; }
        public string IpAddress { get; set; }
        public string Browser { get; set; }
        public string ServicePack { get; set; }
        /// <summary>
        /// This is the only non-string property, and it reads false until it is set.
        /// </summary>
        public bool Is64BitOperatingSystem { get; set; }
        /// <summary>
        /// Latitude and Longitude are stored as strings rather than numbers, so callers must parse
        /// them before doing any arithmetic.
        /// </summary>
        public string Latitude { get; set; }
        public string Longitude { get; set; }
        public string SerialKey { get; set; }
        public string MachineCode { get; set; }

        public string LicesnseCode { get; set; }

        public string Token { get; set; }
    }
}
