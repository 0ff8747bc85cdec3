/*
 * Holds an EmailID and Password pair as plain strings.
 */
namespace LicenseModule
{
    public class checkUserobjLogin
    {
        public string EmailID { get; set; }
        public string Password { get; set; }
    }
}
