// Stand-in for the product's web servers, which cannot be had here:
//  - the registration / sign-in SOAP service CustReg (custreg.asmx: EmailCheck, Register, Login, GetSystemDate),
//    a plain sign-in service that remembers who registered (users.xml in the data folder);
//  - the activation service (getcdkeynew.aspx, submitcduserinfo.aspx): a licence server, so it ALWAYS refuses;
//  - the news feed (breakingnews.ashx, from news.txt) and the connection check (fileupload.asmx);
//  - the live-update API (dvdimpmessage/cdcode, liveUpdate/versionDetails, from messages.txt / liveupdates.txt)
//    and its packages (/files/<name>.ZIP, zipped at start from the folders under data/liveupdate).
// Usage: StandInServer.exe <port> <data folder>   (listens on http://127.0.0.1:<port>/)
using System;
using System.Collections.Generic;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Security;
using System.Text;
using System.Xml;

class StandInServer
{
    const string Tns = "http://tempuri.org/";
    static string dataDir;
    static readonly object usersLock = new object();
    static readonly Dictionary<string, byte[]> packages = new Dictionary<string, byte[]>(StringComparer.OrdinalIgnoreCase);

    static void Main(string[] args)
    {
        int port = args.Length > 0 ? int.Parse(args[0]) : 8765;
        dataDir = Path.GetFullPath(args.Length > 1 ? args[1] : "data");
        string pkgRoot = Path.Combine(dataDir, "liveupdate");
        if (Directory.Exists(pkgRoot))
            foreach (string dir in Directory.GetDirectories(pkgRoot))
                packages[Path.GetFileName(dir) + ".ZIP"] = ZipFolder(dir);
        var listener = new HttpListener();
        listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
        listener.Start();
        Console.WriteLine("Stand-in server on http://127.0.0.1:" + port + "/ data " + dataDir);
        while (true)
        {
            HttpListenerContext ctx = listener.GetContext();
            System.Threading.ThreadPool.QueueUserWorkItem(_ => Handle(ctx));
        }
    }

    static byte[] ZipFolder(string dir)
    {
        using (var ms = new MemoryStream())
        {
            using (var zip = new ZipArchive(ms, ZipArchiveMode.Create))
                foreach (string f in Directory.GetFiles(dir, "*", SearchOption.AllDirectories))
                    zip.CreateEntryFromFile(f, f.Substring(dir.Length + 1).Replace('\\', '/'));
            return ms.ToArray();
        }
    }

    static void Handle(HttpListenerContext ctx)
    {
        HttpListenerRequest req = ctx.Request;
        string path = req.Url.AbsolutePath.ToLowerInvariant();
        byte[] body = null;
        string type = "text/plain; charset=utf-8";
        int status = 200;
        try
        {
            if (path.EndsWith("custreg.asmx") && req.HttpMethod == "POST")
            {
                string xml;
                using (var sr = new StreamReader(req.InputStream, Encoding.UTF8)) xml = sr.ReadToEnd();
                body = Encoding.UTF8.GetBytes(Soap(xml));
                type = "text/xml; charset=utf-8";
            }
            else if (path.EndsWith("getcdkeynew.aspx"))
                body = Text("@I");          // licence server: the CD key is never valid ("Invalid CDKey")
            else if (path.EndsWith("submitcduserinfo.aspx"))
                body = Text("Invalid");     // no "@": the submission is not accepted
            else if (path.EndsWith("breakingnews.ashx"))
            {
                var sb = new StringBuilder("<rss version=\"2.0\"><channel>");
                foreach (string[] f in Rows("news.txt"))
                    sb.Append("<item><title>" + SecurityElement.Escape(f[0]) + "</title><link>" + SecurityElement.Escape(f[1]) + "</link></item>");
                body = Text(sb.Append("</channel></rss>").ToString());
                type = "text/xml; charset=utf-8";
            }
            else if (path.EndsWith("fileupload.asmx"))
                body = Text("OK");
            else if (path.EndsWith("dvdimpmessage/cdcode"))
            {
                string code = req.QueryString["code"] ?? "";
                var items = Rows("messages.txt").Where(f => f[1].Equals(code, StringComparison.OrdinalIgnoreCase))
                    .Select(f => Obj("MsgId", f[0], "Msg", f[4], "Date", f[2], "HyperLink", f[3], "CDCode", f[1], "CdTitle", "", "IsDeleted", false));
                body = Text(Envelope(items));
                type = "application/json; charset=utf-8";
            }
            else if (path.EndsWith("liveupdate/versiondetails"))
            {
                long asked = long.Parse(req.QueryString["LiveUpdateNo"] ?? "0");
                string product = req.QueryString["ProdutID"];
                string host = "http://" + req.Url.Authority + "/files/";
                var items = Rows("liveupdates.txt")
                    .Where(f => long.Parse(f[1]) > asked && (string.IsNullOrEmpty(product) || f[0] == product))
                    .OrderBy(f => long.Parse(f[1]))
                    .Select(f => Obj("ProductID", f[0], "LiveUpdate_No", f[1], "Date_Of_LiveUpdate", f[2], "Description", f[3],
                        "URL_LUpdateZip", host + f[4] + ".ZIP", "CreatedBy", "", "CreatedOn", f[2], "VersionType", "", "RecID", f[1],
                        "IsDeleted", "False", "ReleaseNote", f[3], "Date", f[2], "LUpVer_No", f[1],
                        "LiveUpdate_Size", packages.ContainsKey(f[4] + ".ZIP") ? packages[f[4] + ".ZIP"].Length.ToString() : "0"));
                body = Text(Envelope(items));
                type = "application/json; charset=utf-8";
            }
            else if (path.StartsWith("/files/") && packages.ContainsKey(Path.GetFileName(req.Url.AbsolutePath)))
            {
                body = packages[Path.GetFileName(req.Url.AbsolutePath)];
                type = "application/zip";
            }
            else
            {
                status = 404;
                body = Text("Not found");
            }
        }
        catch (Exception ex)
        {
            // A failed SOAP call gets a plain-text 500 here, while an ASP.NET .asmx service
            // answers with a soap:Fault envelope.
            status = 500;
            body = Text(ex.Message);
            Console.WriteLine(ex);
        }
        try
        {
            ctx.Response.StatusCode = status;
            ctx.Response.ContentType = type;
            ctx.Response.ContentLength64 = body.Length;
            if (req.HttpMethod != "HEAD") ctx.Response.OutputStream.Write(body, 0, body.Length);
            ctx.Response.Close();
        }
        catch (Exception ex) { Console.WriteLine(ex.Message); }
    }

    static byte[] Text(string s) { return Encoding.UTF8.GetBytes(s); }

    // Data files: one record a line, fields separated by tabs; lines starting with # are comments.
    static IEnumerable<string[]> Rows(string file)
    {
        return File.ReadAllLines(Path.Combine(dataDir, file)).Where(l => l.Trim() != "" && !l.StartsWith("#")).Select(l => l.Split('\t'));
    }

    static string Json(object v)
    {
        if (v is bool) return (bool)v ? "true" : "false";
        var sb = new StringBuilder("\"");
        foreach (char c in v.ToString())
            sb.Append(c == '"' ? "\\\"" : c == '\\' ? "\\\\" : c < ' ' ? "\\u" + ((int)c).ToString("x4") : c.ToString());
        return sb.Append('"').ToString();
    }

    static string Obj(params object[] kv)
    {
        var parts = new List<string>();
        for (int i = 0; i < kv.Length; i += 2) parts.Add(Json(kv[i]) + ":" + Json(kv[i + 1]));
        return "{" + string.Join(",", parts) + "}";
    }

    static string Envelope(IEnumerable<string> items)
    {
        return "{\"Success\":true,\"StatusMsg\":\"\",\"ResponseType\":\"\",\"Data\":[" + string.Join(",", items) + "]}";
    }

    // ---- CustReg (SOAP 1.1, document/literal wrapped, namespace http://tempuri.org/) ----
    static string Soap(string request)
    {
        var doc = new XmlDocument();
        doc.LoadXml(request);
        var ns = new XmlNamespaceManager(doc.NameTable);
        ns.AddNamespace("t", Tns);
        XmlElement call = (XmlElement)doc.SelectSingleNode("//*[local-name()='Body']/*");
        string action = call.LocalName, result;
        lock (usersLock)
        {
            string usersFile = Path.Combine(dataDir, "users.xml");
            var users = new XmlDocument();
            if (File.Exists(usersFile)) users.Load(usersFile); else users.LoadXml("<users />");
            if (action == "EmailCheck")
            {
                XmlElement u = FindUser(users, Field(call, "EmailID"));
                result = u == null ? "0" : u.GetAttribute("UserID");
            }
            else if (action == "Register")
            {
                XmlElement d = (XmlElement)call.SelectSingleNode("t:ObjUserDetails", ns);
                string email = Field(d, "EmailID");
                if (email.Trim() == "" || FindUser(users, email) != null) result = "0";
                else
                {
                    XmlElement u = users.CreateElement("user");
                    result = (users.DocumentElement.ChildNodes.Count + 1).ToString();
                    u.SetAttribute("UserID", result);
                    // The service mails the new user a password; here it is kept in users.xml.
                    u.SetAttribute("Password", Guid.NewGuid().ToString("N").Substring(0, 8));
                    foreach (string f in new[] { "EmailID", "Salutation", "FirstName", "LastName", "CompanyName", "Designation",
                        "FlatDoorNo", "StreetRoadNo", "Landmark", "AreaLocality", "State", "City", "PinCode", "Country", "PhoneNo",
                        "MobileNo", "DOB", "AnniversaryDate", "RefferedBy", "RefferedSource", "IsSubscribe", "Gender", "IsMarried" })
                        u.SetAttribute(f, Field(d, f));
                    users.DocumentElement.AppendChild(u);
                    users.Save(usersFile);
                    Console.WriteLine("Registered " + email + " as user " + result + ", password " + u.GetAttribute("Password"));
                }
            }
            else if (action == "Login")
            {
                XmlElement l = (XmlElement)call.SelectSingleNode("t:ObjLogin", ns);
                XmlElement u = FindUser(users, Field(l, "EmailID"));
                if (u == null || u.GetAttribute("Password") != Field(l, "Password"))
                    result = "<NewDataSet><Response>0</Response></NewDataSet>";
                else
                {
                    var sb = new StringBuilder("<NewDataSet><Table>");
                    foreach (string[] m in new[] { new[] { "UserID", "UserID" }, new[] { "EmailID", "EmailID" }, new[] { "Salutation", "Salutation" },
                        new[] { "FName", "FirstName" }, new[] { "LName", "LastName" }, new[] { "CompanyName", "CompanyName" },
                        new[] { "Designation", "Designation" }, new[] { "FlatDoorNo", "FlatDoorNo" }, new[] { "StreetRoadNo", "StreetRoadNo" },
                        new[] { "Landmark", "Landmark" }, new[] { "AreaLocality", "AreaLocality" }, new[] { "State", "State" },
                        new[] { "City", "City" }, new[] { "PinCode", "PinCode" }, new[] { "Country", "Country" }, new[] { "PhoneNo", "PhoneNo" },
                        new[] { "MobileNo", "MobileNo" }, new[] { "DOB", "DOB" }, new[] { "AnniversaryDate", "AnniversaryDate" },
                        new[] { "RefferedBy", "RefferedBy" }, new[] { "RefferedSource", "RefferedSource" }, new[] { "IsSubscribe", "IsSubscribe" } })
                        sb.Append("<" + m[0] + ">" + SecurityElement.Escape(u.GetAttribute(m[1])) + "</" + m[0] + ">");
                    result = sb.Append("</Table></NewDataSet>").ToString();
                }
            }
            else if (action == "GetSystemDate")
                result = DateTime.Now.ToString("M/d/yyyy", System.Globalization.CultureInfo.InvariantCulture);
            else
                throw new InvalidOperationException("CustReg stand-in does not serve " + action);
        }
        if (action != "Login") result = SecurityElement.Escape(result);
        // A prefix (not a default namespace) keeps the Login result's own elements free of xmlns, so the
        // caller's InnerXml check sees exactly "<Response>0</Response>" (Mono hands back the result's first child).
        return "<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\">" +
            "<soap:Body><tns:" + action + "Response xmlns:tns=\"" + Tns + "\"><tns:" + action + "Result>" + result +
            "</tns:" + action + "Result></tns:" + action + "Response></soap:Body></soap:Envelope>";
    }

    static string Field(XmlElement parent, string name)
    {
        if (parent == null) return "";
        XmlNode n = parent.SelectSingleNode("*[local-name()='" + name + "']");
        if (n == null || n.InnerText == "") n = parent.SelectSingleNode("*[local-name()='_" + name + "']");
        return n == null ? "" : n.InnerText;
    }

    static XmlElement FindUser(XmlDocument users, string email)
    {
        foreach (XmlElement u in users.DocumentElement.ChildNodes)
            if (string.Equals(u.GetAttribute("EmailID"), email.Trim(), StringComparison.OrdinalIgnoreCase)) return u;
        return null;
    }
}
