// Stand-in mail server for the project's tests and runs: a small SMTP server on
// 127.0.0.1 with STARTTLS and AUTH LOGIN (any user/password accepted).
// Each message received is written, as sent in DATA, to OUTDIR as one .eml file.
// Usage: SmtpServer PORT OUTDIR CERT.pfx   (see cert.sh; pfx has an empty password)
using System.Net;
using System.Net.Security;
using System.Net.Sockets;
using System.Runtime.InteropServices;
using System.Security.Authentication;
using System.Security.Cryptography.X509Certificates;
using System.Text;

// The client speaks only TLS 1.0; OpenSSL 3 needs security level 0 for it. OpenSSL
// reads OPENSSL_CONF when first used, so set it (in the native environment) first.
setenv("OPENSSL_CONF", Path.Combine(AppContext.BaseDirectory, "openssl.cnf"), 1);
var port = int.Parse(args[0]);
var dir = Directory.CreateDirectory(args[1]).FullName;
var cert = X509CertificateLoader.LoadPkcs12FromFile(args[2], "");
var n = 0;
var l = new TcpListener(IPAddress.Loopback, port);
l.Start();
Console.WriteLine("listening");
while (true)
{
    var c = await l.AcceptTcpClientAsync();
    _ = Task.Run(async () =>
    {
        try { using (c) await Serve(c.GetStream()); }
        catch (Exception e) { Console.Error.WriteLine(e.Message); }
    });
}

[DllImport("libc")] static extern int setenv(string name, string value, int overwrite);

async Task Serve(Stream s)
{
    var tls = false;
    var r = new StreamReader(s, Encoding.Latin1);
    var w = new StreamWriter(s, Encoding.Latin1) { NewLine = "\r\n", AutoFlush = true };
    await w.WriteLineAsync("220 localhost ESMTP");
    string line;
    while ((line = await r.ReadLineAsync()) != null)
    {
        var p = line.Split(' ', 3);
        switch (p[0].ToUpperInvariant())
        {
            case "EHLO":
                await w.WriteAsync("250-localhost\r\n" + (tls ? "" : "250-STARTTLS\r\n") + "250 AUTH LOGIN\r\n");
                break;
            case "STARTTLS":
                await w.WriteLineAsync("220 ready");
                var ssl = new SslStream(s);
                await ssl.AuthenticateAsServerAsync(new SslServerAuthenticationOptions
                {
                    ServerCertificate = cert,
                    EnabledSslProtocols = SslProtocols.Tls | SslProtocols.Tls11 | SslProtocols.Tls12 | SslProtocols.Tls13
                });
                s = ssl; tls = true;
                r = new StreamReader(s, Encoding.Latin1);
                w = new StreamWriter(s, Encoding.Latin1) { NewLine = "\r\n", AutoFlush = true };
                break;
            case "AUTH":
                if (p.Length < 3) { await w.WriteLineAsync("334 VXNlcm5hbWU6"); await r.ReadLineAsync(); }
                await w.WriteLineAsync("334 UGFzc3dvcmQ6"); await r.ReadLineAsync();
                await w.WriteLineAsync("235 ok");
                break;
            case "DATA":
                await w.WriteLineAsync("354 end with .");
                var b = new StringBuilder();
                while ((line = await r.ReadLineAsync()) != null && line != ".")
                    b.Append(line.StartsWith('.') ? line[1..] : line).Append("\r\n");
                var f = Path.Combine(dir, $"{DateTime.UtcNow:yyyyMMddHHmmssfff}-{Interlocked.Increment(ref n)}.eml");
                await File.WriteAllTextAsync(f + ".tmp", b.ToString(), Encoding.Latin1);
                File.Move(f + ".tmp", f);
                Console.WriteLine(f);
                await w.WriteLineAsync("250 queued");
                break;
            case "QUIT":
                await w.WriteLineAsync("221 bye");
                return;
            default:
                await w.WriteLineAsync("250 ok");
                break;
        }
    }
}
