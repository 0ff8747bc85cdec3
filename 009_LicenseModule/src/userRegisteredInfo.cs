/*
 * Registration payload in which userRegisteredInfos wraps a single userinfo holding FName,
 * EmailID, Password, AuthorisationCode and UserID, all as strings.
 */
namespace LicenseModule
{
    public class userRegisteredInfos
    {
        public userinfo userInfo { get; set; }
    }
    public class userinfo
    {
        public string FName { get; set; }
        public string EmailID { get; set; }
        public string Password { get; set; }
        public string AuthorisationCode { get; set; }
        public string UserID { get; set; }
    }

}
