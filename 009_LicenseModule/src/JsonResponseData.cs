/*
 * Response envelope holding a success flag, a status message, a response type and an slogindetails
 * payload in Data.
 */
namespace LicenseModule
{
    public class JsonResponseData
    {
        public bool Success { get; set; }

        public string StatusMsg { get; set; }

        public string ResponseType { get; set; }

        public slogindetails Data { get; set; }
    }
}
