/*
 * Carries a response code and a response message, both held as strings.
 */
namespace LicenseModule
{
    public class TokenResponse
    {
        public string ResponseCode { get; set; }

        public string ResponseMessage { get; set; }
    }
}
