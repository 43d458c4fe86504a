// Stand-in for Microsoft Outlook, which CreateObject("Outlook.Application") finds by its ProgId:
// a mail item that is sent is written as a message file into the Outbox folder beside the
// program; one that is displayed (for the user to finish) goes to Outbox/Drafts.
using System;
using System.Collections.Generic;
using System.IO;
using System.Runtime.InteropServices;
using System.Text;

namespace Outlook
{
    [ComVisible(true), ProgId("Outlook.Application")]
    public class Application
    {
        public NameSpace GetNamespace(string type)
        {
            return new NameSpace();
        }

        /// <summary>Item type 0 is a mail item, the only kind callers create.</summary>
        public MailItem CreateItem(int itemType)
        {
            return new MailItem();
        }
    }

    public class NameSpace
    {
    }

    public class Attachments
    {
        internal readonly List<string> Files = new List<string>();

        public void Add(string path)
        {
            if (!File.Exists(path))
            {
                throw new FileNotFoundException("Cannot find the attachment.", path);
            }
            Files.Add(path);
        }
    }

    public class MailItem
    {
        public string To { get; set; } = "";
        public string BCC { get; set; } = "";
        public string Subject { get; set; } = "";
        public string Body { get; set; } = "";
        public Attachments Attachments { get; } = new Attachments();

        public void Send()
        {
            if (To.Trim() == "")
            {
                throw new InvalidOperationException("Outlook does not recognize one or more names.");
            }
            Write("Outbox");
        }

        public void Display()
        {
            Write(Path.Combine("Outbox", "Drafts"));
        }

        private void Write(string folder)
        {
            string dir = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, folder);
            Directory.CreateDirectory(dir);
            StringBuilder text = new StringBuilder();
            text.Append("To: ").Append(To).Append("\r\nBcc: ").Append(BCC).Append("\r\nSubject: ").Append(Subject).Append("\r\nDate: ").Append(DateTime.Now.ToString("r")).Append("\r\n");
            foreach (string file in Attachments.Files)
            {
                text.Append("X-Attachment: ").Append(file).Append("\r\n");
            }
            text.Append("\r\n").Append(Body);
            File.WriteAllText(Path.Combine(dir, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + "-" + Guid.NewGuid().ToString("N").Substring(0, 6) + ".eml"), text.ToString());
        }
    }
}
