// Stand-in for Microsoft Outlook's automation object "Outlook.Application" (COM, Windows only), with only the
// members the product calls (ModGlobal.blnSendMail_Mapi): GetNamespace("MAPI").Logon(), CreateItem(0) and the mail
// item's To, Subject, Body, Attachments.Add, Send. Send writes the message and a copy of each attachment to a new
// folder in the outbox, the folder "Outbox" beside the program.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;

namespace Outlook
{
    [ComVisible(true), ProgId("Outlook.Application")]
    public class Application
    {
        public NameSpace GetNamespace(string type) { return new NameSpace(); }
        public MailItem CreateItem(int itemType) { return new MailItem(); }
    }

    public class NameSpace
    {
        public void Logon() { }
    }

    public class MailItem
    {
        public string To = "", Subject = "", Body = "";
        public Attachments Attachments = new Attachments();

        public void Send()
        {
            string dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Outbox", DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + "-" + Guid.NewGuid().ToString("N").Substring(0, 6));
            Directory.CreateDirectory(dir);
            var lines = new List<string> { "To: " + To, "Subject: " + Subject };
            foreach (string a in Attachments.Files) lines.Add("Attachment: " + Path.GetFileName(a));
            lines.Add("");
            lines.Add(Body);
            File.WriteAllLines(Path.Combine(dir, "message.txt"), lines);
            foreach (string a in Attachments.Files) File.Copy(a, Path.Combine(dir, Path.GetFileName(a)));
        }
    }

    public class Attachments
    {
        internal readonly List<string> Files = new List<string>();

        // Like Outlook, a file that is not there cannot be attached.
        public void Add(string source)
        {
            if (!File.Exists(source)) throw new FileNotFoundException("Cannot find the attachment.", source);
            Files.Add(Path.GetFullPath(source));
        }
    }
}
