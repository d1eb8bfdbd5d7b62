// Stand-in for Microsoft Outlook reached through Microsoft.Office.Interop.Outlook (040 frmEnvio). Send() hands the
// message to SMTP as the exe's .config says (system.net/mailSettings: host, port, from), the way Outlook sends with
// its profile's account; Display() leaves it as an .eml in the folder named by the environment variable
// OUTLOOK_STANDIN_DIR (the user's documents folder when unset), where the user would open it.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.IO;
using System.Net.Configuration;
using System.Net.Mail;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlItemType { olMailItem = 0 }

    public class Application
    {
        public object CreateItem(OlItemType ItemType)
        {
            if (ItemType != OlItemType.olMailItem)
                throw new NotSupportedException(ItemType.ToString());
            return new MailItem();
        }
    }

    public class MailItem
    {
        public string To { get; set; }
        public string CC { get; set; }
        public string Subject { get; set; }
        public string Body { get; set; }
        public Attachments Attachments { get; } = new Attachments();

        public void Send()
        {
            using (var message = ToMessage())
            using (var smtp = new SmtpClient())
                smtp.Send(message);
        }

        public void Display(object Modal = null)
        {
            var dir = Environment.GetEnvironmentVariable("OUTLOOK_STANDIN_DIR");
            if (string.IsNullOrEmpty(dir))
                dir = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments);
            Directory.CreateDirectory(dir);
            using (var message = ToMessage())
            using (var smtp = new SmtpClient { DeliveryMethod = SmtpDeliveryMethod.SpecifiedPickupDirectory, PickupDirectoryLocation = dir })
                smtp.Send(message);
        }

        private MailMessage ToMessage()
        {
            var section = ConfigurationManager.GetSection("system.net/mailSettings/smtp") as SmtpSection;
            var message = new MailMessage { Subject = Subject ?? "", Body = Body ?? "" };
            message.From = new MailAddress(string.IsNullOrEmpty(section?.From) ? Environment.UserName + "@localhost" : section.From);
            foreach (var to in (To ?? "").Split(';'))
                if (to.Trim().Length > 0) message.To.Add(to.Trim());
            foreach (var cc in (CC ?? "").Split(';'))
                if (cc.Trim().Length > 0) message.CC.Add(cc.Trim());
            foreach (var path in Attachments.Paths)
                message.Attachments.Add(new System.Net.Mail.Attachment(path));
            return message;
        }
    }

    public class Attachments
    {
        internal readonly List<string> Paths = new List<string>();

        public object Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            Paths.Add(Convert.ToString(Source));
            return Source;
        }
    }
}
