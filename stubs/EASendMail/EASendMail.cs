// A stand-in for the EASendMail library: the members that Verify_Net_Test calls. DnsQueryEx looks
// the MX records up through DnsClient; SmtpClient holds the SMTP conversation through MailKit.
// EASENDMAIL_DNS (an address, e.g. 127.0.0.53) sends the lookups to that DNS server instead of the
// machine's resolver.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using DnsClient;
using MailKit;
using MailKit.Net.Smtp;
using MailKit.Security;
using MimeKit;

namespace EASendMail {
    public class MailAddress {
        internal readonly string Name;
        internal readonly string Address;

        public MailAddress(string address) : this("", address) { }

        public MailAddress(string name, string address) {
            Name = name;
            Address = address;
        }

        internal MailboxAddress ToMailbox() {
            return new MailboxAddress(Name, Address);
        }
    }

    /// <summary>The licence text is not checked.</summary>
    public class SmtpMail {
        public SmtpMail(string licenseCode) { }

        public MailAddress From { get; set; }
        public List<MailAddress> To { get; } = new List<MailAddress>();
        public string Subject { get; set; } = "";
        public string Charset { get; set; } = "utf-8";
        public string TextBody { get; set; } = "";
    }

    public class SmtpServer {
        internal SmtpServer(string server) {
            Server = server;
        }

        public string Server { get; set; }
        public string HeloDomain { get; set; } = "";
        public string MailFrom { get; set; } = "";
    }

    public static class DnsQueryEx {
        /// <summary>One server per mail host of the address's domain, best preference first; the
        /// domain itself when it has no MX record.</summary>
        public static SmtpServer[] QueryServers(string address) {
            string domain = address.Substring(address.LastIndexOf('@') + 1);
            string dns = Environment.GetEnvironmentVariable("EASENDMAIL_DNS");
            var lookup = string.IsNullOrEmpty(dns) ? new LookupClient() : new LookupClient(IPAddress.Parse(dns));
            string[] hosts = lookup.Query(domain, QueryType.MX).Answers.MxRecords()
                .OrderBy(mx => mx.Preference).Select(mx => mx.Exchange.Value.TrimEnd('.')).ToArray();
            if (hosts.Length == 0) hosts = new[] { domain };
            return hosts.Select(host => new SmtpServer(host)).ToArray();
        }
    }

    public class SmtpServerException : Exception {
        public SmtpServerException(string reply) : base(reply) { }

        /// <summary>The server's reply: its code and text.</summary>
        public string ErrorMessage {
            get { return Message; }
        }
    }

    public class SmtpTerminatedException : Exception {
        public SmtpTerminatedException(string message, Exception inner) : base(message, inner) { }
    }

    public class SmtpClient {
        /// <summary>The lines of the last conversation, "C: " before what was sent and "S: "
        /// before what the server replied.</summary>
        public string SmtpConversation { get; private set; } = "";

        /// <summary>Connects to server.Server on port 25 and sends the mail. A refused connection
        /// throws a SocketException.</summary>
        public void SendMail(SmtpServer server, SmtpMail mail) {
            var message = new MimeMessage();
            message.From.Add(mail.From.ToMailbox());
            message.To.AddRange(mail.To.Select(to => to.ToMailbox()));
            message.Subject = mail.Subject;
            var body = new TextPart("plain");
            body.SetText(mail.Charset, mail.TextBody);
            message.Body = body;
            Converse(server, client => client.Send(message, new MailboxAddress("", server.MailFrom), message.To.Mailboxes));
        }

        /// <summary>Connects as SendMail does and asks the server to take each recipient (MAIL
        /// FROM, then RCPT TO), then quits: no message is sent.</summary>
        public void TestRecipients(SmtpServer server, SmtpMail mail) {
            Converse(server, client => {
                client.Ask("MAIL FROM:<" + server.MailFrom + ">");
                foreach (MailAddress to in mail.To) client.Ask("RCPT TO:<" + to.Address + ">");
            });
        }

        private void Converse(SmtpServer server, Action<Client> talk) {
            var log = new MemoryStream();
            using (var client = new Client(new ProtocolLogger(log, true))) {
                try {
                    client.LocalDomain = server.HeloDomain;
                    client.Connect(server.Server, 25, SecureSocketOptions.None);
                    talk(client);
                    client.Disconnect(true);
                } catch (SmtpCommandException e) {
                    try {
                        client.Disconnect(true);
                    } catch (Exception) { }
                    throw new SmtpServerException((int)e.StatusCode + " " + e.Message);
                } catch (Exception e) when (e is SmtpProtocolException || e is IOException) {
                    throw new SmtpTerminatedException(e.Message, e);
                } finally {
                    SmtpConversation = Encoding.UTF8.GetString(log.ToArray());
                }
            }
        }

        /// <summary>MailKit's client, whose one-command call TestRecipients uses.</summary>
        private class Client : MailKit.Net.Smtp.SmtpClient {
            public Client(IProtocolLogger logger) : base(logger) { }

            /// <summary>Sends the command; a refusal throws as a refused recipient does in Send.</summary>
            public void Ask(string command) {
                SmtpResponse reply = SendCommand(command);
                if ((int)reply.StatusCode >= 400) {
                    throw new SmtpCommandException(SmtpErrorCode.RecipientNotAccepted, reply.StatusCode, reply.Response);
                }
            }
        }
    }
}
