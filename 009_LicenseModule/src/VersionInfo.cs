/*
 * Pairs a software version string with a database version string.
 */
namespace LicenseModule
{
    public class VersionInfo
    {
        public string SoftwareVersion { get; set; }
        public string DbVersion { get; set; }

    }
}
