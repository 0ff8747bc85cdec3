/*
 * Response envelope like the login ones, with userRegisteredInfos as its Data payload.
 */
namespace LicenseModule
{
    public class JsonResponseRegister
    {
        public bool Success { get; set; }

        public string StatusMsg { get; set; }

        public string ResponseType { get; set; }

        public userRegisteredInfos Data { get; set; }
    }
}
