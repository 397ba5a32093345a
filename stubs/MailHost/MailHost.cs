// A stand-in server playing the internet's DNS, mail and whois servers on loopback, for the
// mailboxes it is given: DNS on UDP port 53 of the address it is given, SMTP on TCP port 25 and
// whois on TCP port 43 of 127.0.0.1.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Threading;

public class MailHost {
    /// <summary>The host every MX answer names; it resolves here to the SMTP address.</summary>
    public const string MailHostName = "localhost";

    private HashSet<string> mailboxes;
    private HashSet<string> domains;
    private UdpClient dns;
    private TcpListener smtp;
    private TcpListener whois;

    /// <summary>mono MailHost.exe DNS-ADDRESS MAILBOX...: serves until killed.</summary>
    public static void Main(string[] args) {
        if (args.Length < 2) {
            Console.Error.WriteLine("usage: MailHost.exe DNS-ADDRESS MAILBOX...");
            Environment.Exit(2);
        }
        new MailHost().Start(args[0], args.Skip(1));
        Console.WriteLine("DNS on {0}:53, SMTP on 127.0.0.1:25, whois on 127.0.0.1:43", args[0]);
        Thread.Sleep(Timeout.Infinite);
    }

    public void Start(string dnsAddress, IEnumerable<string> mailboxList) {
        mailboxes = new HashSet<string>(mailboxList, StringComparer.OrdinalIgnoreCase);
        domains = new HashSet<string>(mailboxes.Select(m => m.Substring(m.IndexOf('@') + 1)), StringComparer.OrdinalIgnoreCase);
        dns = new UdpClient(new IPEndPoint(IPAddress.Parse(dnsAddress), 53));
        smtp = new TcpListener(IPAddress.Loopback, 25);
        whois = new TcpListener(IPAddress.Loopback, 43);
        smtp.Start();
        whois.Start();
        Run(ServeDns);
        Run(() => Accept(smtp, ServeSmtp));
        Run(() => Accept(whois, ServeWhois));
    }

    public void Stop() {
        dns.Close();
        smtp.Stop();
        whois.Stop();
    }

    private static void Run(ThreadStart work) {
        new Thread(work) { IsBackground = true }.Start();
    }

    private static void Accept(TcpListener listener, Action<TcpClient> serve) {
        try {
            while (true) {
                TcpClient client = listener.AcceptTcpClient();
                Run(() => { using (client) { try { serve(client); } catch (IOException) { } } });
            }
        } catch (SocketException) { } catch (ObjectDisposedException) { }
    }

    // A query: 12-byte header, one question (labels, then type and class). The answer repeats
    // the header's id and the question, then holds one MX record for a domain of the mailboxes.
    // A name under such a domain (e.g. www.verify.lan) is an alias of it: as a resolver does, the
    // answer then holds the alias record (CNAME) first, and the MX record of the domain after it.
    private void ServeDns() {
        try {
            while (true) {
                IPEndPoint from = new IPEndPoint(IPAddress.Any, 0);
                byte[] query = dns.Receive(ref from);
                int end = 12;
                var labels = new List<string>();
                while (query[end] != 0) {
                    labels.Add(Encoding.ASCII.GetString(query, end + 1, query[end]));
                    end += query[end] + 1;
                }
                int type = query[end + 1] * 256 + query[end + 2];
                end += 5;
                string name = string.Join(".", labels);
                string target = domains.FirstOrDefault(d => name.EndsWith("." + d, StringComparison.OrdinalIgnoreCase));
                bool mx = type == 15 && (domains.Contains(name) || target != null);
                var answer = new MemoryStream();
                answer.Write(query, 0, 2);
                answer.Write(new byte[] { 0x81, 0x80, 0, 1, 0, (byte)(mx ? (target != null ? 2 : 1) : 0), 0, 0, 0, 0 }, 0, 10);
                answer.Write(query, 12, end - 12);
                if (mx) {
                    int owner = 12;
                    if (target != null) {
                        byte[] data = target.Split('.').SelectMany(l => new[] { (byte)l.Length }.Concat(Encoding.ASCII.GetBytes(l))).Concat(new byte[] { 0 }).ToArray();
                        // name: pointer to the question's name; type CNAME, class IN, TTL 3600; the domain's name
                        answer.Write(new byte[] { 0xC0, 12, 0, 5, 0, 1, 0, 0, 0x0E, 0x10, 0, (byte)data.Length }, 0, 12);
                        owner = (int)answer.Length;
                        answer.Write(data, 0, data.Length);
                    }
                    byte[] host = Encoding.ASCII.GetBytes(MailHostName);
                    // name: pointer to the question's name or the alias record's domain; type MX, class IN, TTL 3600
                    answer.Write(new byte[] { (byte)(0xC0 | owner >> 8), (byte)owner, 0, 15, 0, 1, 0, 0, 0x0E, 0x10, 0, (byte)(host.Length + 4), 0, 10, (byte)host.Length }, 0, 15);
                    answer.Write(host, 0, host.Length);
                    answer.WriteByte(0);
                }
                dns.Send(answer.ToArray(), (int)answer.Length, from);
            }
        } catch (SocketException) { } catch (ObjectDisposedException) { }
    }

    private void ServeSmtp(TcpClient client) {
        NetworkStream stream = client.GetStream();
        var reader = new StreamReader(stream, Encoding.ASCII);
        Send(stream, "220 " + MailHostName + " ESMTP ready");
        string line;
        while ((line = reader.ReadLine()) != null) {
            string verb = line.Split(' ')[0].ToUpperInvariant();
            if (verb == "HELO" || verb == "EHLO") {
                Send(stream, "250 " + MailHostName);
            } else if (verb == "MAIL" || verb == "RSET" || verb == "NOOP") {
                Send(stream, "250 OK");
            } else if (verb == "RCPT") {
                string address = line.Substring(line.IndexOf(':') + 1).Trim().Trim('<', '>');
                Send(stream, mailboxes.Contains(address) ? "250 OK" : "550 No such mailbox: " + address);
            } else if (verb == "DATA") {
                Send(stream, "354 End data with <CR><LF>.<CR><LF>");
                while ((line = reader.ReadLine()) != null && line != ".") { }
                Send(stream, "250 OK, message accepted");
            } else if (verb == "QUIT") {
                Send(stream, "221 Bye");
                return;
            } else {
                Send(stream, "500 Command not recognized");
            }
        }
    }

    private void ServeWhois(TcpClient client) {
        NetworkStream stream = client.GetStream();
        string domain = new StreamReader(stream, Encoding.ASCII).ReadLine();
        if (domain == null) return;
        domain = domain.Trim();
        if (domains.Contains(domain)) {
            Send(stream, "Domain Name: " + domain.ToUpperInvariant() + "\r\nMail Server: " + MailHostName.ToUpperInvariant());
        } else {
            Send(stream, "No match for \"" + domain.ToUpperInvariant() + "\".");
        }
    }

    // Each reply goes out in one write: the program reads whatever has arrived as one reply.
    private static void Send(NetworkStream stream, string reply) {
        byte[] bytes = Encoding.ASCII.GetBytes(reply + "\r\n");
        stream.Write(bytes, 0, bytes.Length);
    }
}
