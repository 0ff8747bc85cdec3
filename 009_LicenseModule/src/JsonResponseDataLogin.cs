/*
 * Has the same envelope shape as JsonResponseData, but its Data payload is a single logindetails
 * object rather than an slogindetails list wrapper.
 */
namespace LicenseModule
{
    public class JsonResponseDataLogin
    {
        public bool Success { get; set; }

        public string StatusMsg { get; set; }

        public string ResponseType { get; set; }

        public logindetails Data { get; set; }
    }
}
