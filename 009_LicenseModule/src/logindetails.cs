/*
 * Nested payload types: slogindetails holds a list of logindetails, each logindetails holds a list
 * of UserID objects, and each UserID carries one Response string.
 */
using System.Collections.Generic;

namespace LicenseModule
{
   public class slogindetails
    {
        public List<logindetails> logindetails { get; set; }
    }
    public class logindetails
    {
        public List<UserID> UserID { get; set; }
    }

    public class UserID
    {
        public string Response { get; set; }
    }
}
