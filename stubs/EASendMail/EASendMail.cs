// Stand-in for the commercial EASendMail library (SmtpMail, SmtpServer, SmtpConnectType, SmtpClient) as 012
// frmCorteY2020 uses it: SendMail hands the message to System.Net.Mail on the server's host and port, with TLS
// when the connect type asks for it and the server's user and password as credentials.
// Setting: the environment variable EASENDMAIL_SERVIDOR ("host:port", set by 041 iniciar.sh) sends every message
// to that server instead of the host and port the code names, in plain SMTP without login (this machine's mail
// stand-in), so no run reaches an outside server.
using System.Net;
using System.Net.Mail;

namespace EASendMail
{
    public enum SmtpConnectType { ConnectNormal, ConnectSSLAuto, ConnectSTARTTLS, ConnectDirectSSL, ConnectTryTLS }

    public class SmtpMail
    {
        public SmtpMail(string license) { }
        public string From { get; set; }
        public string To { get; set; }
        public string Subject { get; set; }
        public string TextBody { get; set; }
        public string HtmlBody { get; set; }
    }

    public class SmtpServer
    {
        public SmtpServer(string server) { Server = server; }
        public string Server { get; set; }
        public string User { get; set; }
        public string Password { get; set; }
        public int Port { get; set; } = 25;
        public SmtpConnectType ConnectType { get; set; }
    }

    public class SmtpClient
    {
        public void SendMail(SmtpServer server, SmtpMail mail)
        {
            using (var m = new MailMessage())
            {
                m.From = new MailAddress(mail.From);
                foreach (var a in (mail.To ?? "").Split(';', ','))
                    if (a.Trim().Length > 0) m.To.Add(a.Trim());
                m.Subject = mail.Subject;
                m.IsBodyHtml = !string.IsNullOrEmpty(mail.HtmlBody);
                m.Body = m.IsBodyHtml ? mail.HtmlBody : mail.TextBody;
                var local = System.Environment.GetEnvironmentVariable("EASENDMAIL_SERVIDOR");
                var hostPort = string.IsNullOrEmpty(local) ? null : local.Split(':');
                using (var c = hostPort == null ? new System.Net.Mail.SmtpClient(server.Server, server.Port) : new System.Net.Mail.SmtpClient(hostPort[0], hostPort.Length > 1 ? int.Parse(hostPort[1]) : 25))
                {
                    c.EnableSsl = hostPort == null && server.ConnectType != SmtpConnectType.ConnectNormal;
                    if (hostPort == null && !string.IsNullOrEmpty(server.User)) c.Credentials = new NetworkCredential(server.User, server.Password);
                    c.Send(m);
                }
            }
        }
    }
}
