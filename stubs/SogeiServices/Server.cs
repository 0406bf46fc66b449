// Stand-in for the remote SOAP 1.1 services that 002_InvioRicSOGEI calls: upload of the expense
// zip (inviaFileMtom, MTOM), outcome of the uploads (EsitoInvii), error detail (DettaglioErrori, a
// zip holding a ';'-separated CSV) and receipt (RicevutaPdf, a PDF). It listens on 127.0.0.1,
// asks for "Authorization: Basic", and keeps the uploads it accepted: every answer follows from
// them. It also stands in for the certificate whose public key the program encrypts the PIN with:
// it makes a key pair, writes the certificate where asked and decrypts the PINs it receives.
// Upload rules: the attachment must be a zip with at least one entry; each non-empty line of an
// entry is one record; a record with fewer than two ';' fields is an error, one with an empty
// field a warning.
// Start: mono SogeiServices.exe [port (8730)] [certificate file to write]
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Xml.Linq;

namespace SogeiServices
{
    public class Server
    {
        class Invio
        {
            public string Protocollo, Login, FileName, Owner, Regione, Asl, Ssa, Sede;
            public DateTime Data;
            public List<string[]> Records = new List<string[]>(); // entry, line number, outcome, text
            public int Count(string esito) => Records.Count(r => r[2] == esito);
        }

        static readonly Encoding Latin1 = Encoding.GetEncoding(28591);
        readonly HttpListener listener = new HttpListener();
        readonly RSACryptoServiceProvider rsa = new RSACryptoServiceProvider(2048);
        /// <summary>
        /// Accepted uploads are held only in this list. Stopping the process forgets every
        /// protocollo, so EsitoInvii, DettaglioErrori and RicevutaPdf then answer 060 for uploads
        /// made before a restart.
        /// </summary>
        readonly List<Invio> invii = new List<Invio>();
        int counter;

        public static void Main(string[] args)
        {
            var server = new Server(args.Length > 0 ? int.Parse(args[0]) : 8730, args.Length > 1 ? args[1] : null);
            Console.WriteLine("SOAP stand-in listening on http://127.0.0.1:" + (args.Length > 0 ? args[0] : "8730") + "/");
            Thread.Sleep(Timeout.Infinite);
        }

        public Server(int port, string certificateFile)
        {
            if (certificateFile != null)
            {
                Directory.CreateDirectory(Path.GetDirectoryName(Path.GetFullPath(certificateFile)));
                File.WriteAllBytes(certificateFile, Certificate());
            }
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            new Thread(() =>
            {
                while (listener.IsListening)
                {
                    try { var ctx = listener.GetContext(); ThreadPool.QueueUserWorkItem(_ => Handle(ctx)); }
                    catch (Exception) { }
                }
            }) { IsBackground = true }.Start();
        }

        public void Stop() => listener.Close();

        // ---- HTTP / SOAP ----
        void Handle(HttpListenerContext ctx)
        {
            try
            {
                var auth = Regex.Match(ctx.Request.Headers["Authorization"] ?? "", @"^Basic\s+(\S+)");
                var user = auth.Success ? Encoding.UTF8.GetString(Convert.FromBase64String(auth.Groups[1].Value)).Split(new[] { ':' }, 2) : null;
                // Any non-empty user name and password are let through, and the user name only
                // keys the uploads. No account is checked, unlike the real service, which
                // authenticates these credentials.
                if (user == null || user.Length < 2 || user[0] == "" || user[1] == "")
                {
                    ctx.Response.StatusCode = 401;
                    ctx.Response.AddHeader("WWW-Authenticate", "Basic realm=\"servizi\"");
                    ctx.Response.Close();
                    return;
                }
                var raw = new MemoryStream();
                ctx.Request.InputStream.CopyTo(raw);
                bool mtom;
                Dictionary<string, byte[]> parts;
                var op = ((XElement)XDocument.Parse(RootPart(ctx.Request.ContentType ?? "", raw.ToArray(), out parts, out mtom))
                    .Descendants().First(e => e.Name.LocalName == "Body").FirstNode);
                object[] result;
                string ret = "datiOutput";
                switch (op.Name.LocalName)
                {
                    case "inviaFileMtom": result = Invia(user[0], op, parts); ret = "ricevutaInvio"; break;
                    case "EsitoInvii": result = Esiti(user[0], op); break;
                    case "DettaglioErrori": result = Dettaglio(user[0], op); break;
                    case "RicevutaPdf": result = Ricevuta(user[0], op); break;
                    default: throw new InvalidOperationException("unknown operation " + op.Name.LocalName);
                }
                XNamespace s = "http://schemas.xmlsoap.org/soap/envelope/", ns = op.Name.Namespace;
                var xml = new XElement(s + "Envelope", new XAttribute(XNamespace.Xmlns + "s", s),
                    new XElement(s + "Body", new XElement(ns + (op.Name.LocalName + "Response"), new XAttribute(XNamespace.Xmlns + "ns", ns),
                        new XElement(ns + ret, result)))).ToString(SaveOptions.DisableFormatting);
                Reply(ctx, 200, xml, mtom);
            }
            catch (Exception ex)
            {
                try
                {
                    Reply(ctx, 500, "<s:Envelope xmlns:s=\"http://schemas.xmlsoap.org/soap/envelope/\"><s:Body><s:Fault><faultcode>s:Server</faultcode><faultstring>"
                        + Escape(ex.Message) + "</faultstring></s:Fault></s:Body></s:Envelope>", false);
                }
                catch (Exception) { } // the connection is gone
            }
        }

        static string Escape(string s) => new XText(s).ToString();

        // The SOAP envelope of the request; MTOM parts go by Content-ID into parts. Mono sends the
        // multipart headers (boundary included) at the start of the body instead of in Content-Type.
        static string RootPart(string contentType, byte[] raw, out Dictionary<string, byte[]> parts, out bool mtom)
        {
            parts = new Dictionary<string, byte[]>();
            string body = Latin1.GetString(raw), root = null;
            mtom = contentType.StartsWith("multipart/", StringComparison.OrdinalIgnoreCase);
            if (!mtom) return Encoding.UTF8.GetString(raw);
            var boundary = Regex.Match(contentType, "boundary=\"?([^\";]+)");
            if (!boundary.Success)
            {
                int end = body.IndexOf("\r\n\r\n", StringComparison.Ordinal);
                boundary = Regex.Match(body.Substring(0, end), "boundary=\"?([^\";\r\n]+)");
                body = body.Substring(end + 4);
            }
            foreach (var chunk in body.Split(new[] { "--" + boundary.Groups[1].Value }, StringSplitOptions.None))
            {
                int h = chunk.IndexOf("\r\n\r\n", StringComparison.Ordinal);
                if (chunk.StartsWith("--") || h < 0) continue;
                string content = chunk.Substring(h + 4);
                if (content.EndsWith("\r\n")) content = content.Substring(0, content.Length - 2);
                var id = Regex.Match(chunk.Substring(0, h), @"Content-ID:\s*<?([^>\r\n]+)", RegexOptions.IgnoreCase);
                if (root == null) root = content;
                else if (id.Success) parts[id.Groups[1].Value.Trim()] = Latin1.GetBytes(content);
            }
            return Encoding.UTF8.GetString(Latin1.GetBytes(root));
        }

        static void Reply(HttpListenerContext ctx, int status, string xml, bool mtom)
        {
            byte[] bytes;
            if (mtom)
            {
                string b = "uuid:" + Guid.NewGuid();
                ctx.Response.ContentType = "multipart/related; type=\"application/xop+xml\"; boundary=\"" + b + "\"; start=\"<root>\"; start-info=\"text/xml\"";
                bytes = Encoding.UTF8.GetBytes("--" + b + "\r\nContent-Type: application/xop+xml; charset=UTF-8; type=\"text/xml\"\r\nContent-Transfer-Encoding: binary\r\nContent-ID: <root>\r\n\r\n"
                    + xml + "\r\n--" + b + "--\r\n");
            }
            else
            {
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                bytes = Encoding.UTF8.GetBytes(xml);
            }
            ctx.Response.StatusCode = status;
            ctx.Response.ContentLength64 = bytes.Length;
            ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
            ctx.Response.Close();
        }

        static XElement Find(XElement e, string name) => e.Descendants().FirstOrDefault(x => x.Name.LocalName == name);
        static string Text(XElement e, string name) => (Find(e, name)?.Value ?? "").Trim();

        static byte[] Binary(XElement e, string name, Dictionary<string, byte[]> parts)
        {
            var el = Find(e, name);
            if (el == null) return null;
            var include = el.Elements().FirstOrDefault(x => x.Name.LocalName == "Include");
            if (include == null) return Convert.FromBase64String(el.Value);
            byte[] part;
            return parts.TryGetValue(Uri.UnescapeDataString(((string)include.Attribute("href")).Substring(4)), out part) ? part : null;
        }

        // The PIN is encrypted with the certificate's key, except for an intermediary (sede in
        // opzionale1), who sends it plain.
        bool PinValido(string pin, string sede)
        {
            if (pin == "") return false;
            if (sede != "") return true;
            // A PIN passes whenever it decrypts to at least one byte with this key, and an
            // intermediary's plain PIN passes when it is not empty. The value is never compared
            // with a PIN on record, as the real service does for the sender.
            try { return rsa.Decrypt(Convert.FromBase64String(pin), false).Length > 0; }
            catch (Exception) { return false; }
        }

        static object[] Negativo(string codice, string descrizione) => new object[] {
            new XElement("esitoChiamata", "1"),
            new XElement("esitiNegativi", new XElement("dettagliEsito", new XElement("codice", codice), new XElement("descrizione", descrizione))) };

        Invio Trova(string login, XElement op)
        {
            string protocollo = Text(op, "protocollo");
            lock (invii) return invii.FirstOrDefault(i => i.Protocollo == protocollo && i.Login == login);
        }

        // ---- operations ----
        object[] Invia(string login, XElement op, Dictionary<string, byte[]> parts)
        {
            var inv = new Invio
            {
                Login = login, FileName = Text(op, "nomeFileAllegato"), Owner = Text(op, "cfProprietario"), Regione = Text(op, "codiceRegione"),
                Asl = Text(op, "codiceAsl"), Ssa = Text(op, "codiceSSA"), Sede = Text(op, "opzionale1"), Data = DateTime.Now
            };
            string codice = "000", descrizione = "FILE ACCOLTO";
            if (!PinValido(Text(op, "pincodeInvianteCifrato"), inv.Sede)) { codice = "010"; descrizione = "PINCODE NON VALIDO"; }
            else if (inv.Owner == "") { codice = "020"; descrizione = "CODICE FISCALE PROPRIETARIO ASSENTE"; }
            else if ((inv.Regione + inv.Asl + inv.Ssa) != "" && (inv.Regione == "" || inv.Asl == "" || inv.Ssa == ""))
            { codice = "030"; descrizione = "CODICI REGIONE, ASL E SSA DELLA STRUTTURA INCOMPLETI"; }
            else
            {
                try
                {
                    using (var zip = new ZipArchive(new MemoryStream(Binary(op, "documento", parts) ?? new byte[0])))
                        foreach (var entry in zip.Entries.Where(e => e.Name != ""))
                        {
                            int n = 0;
                            using (var reader = new StreamReader(entry.Open()))
                                for (string line; (line = reader.ReadLine()) != null;)
                                {
                                    n++;
                                    if (line.Trim() == "") continue;
                                    var fields = line.Split(';');
                                    inv.Records.Add(new[] { entry.FullName, n.ToString(), fields.Length < 2 ? "E" : fields.Any(f => f.Trim() == "") ? "W" : "", line });
                                }
                        }
                    if (inv.Records.Count == 0) { codice = "040"; descrizione = "FILE NON VALIDO: NESSUN RECORD"; }
                }
                catch (Exception) { codice = "040"; descrizione = "FILE NON VALIDO: NON E' UN FILE ZIP"; }
            }
            if (codice == "000")
                lock (invii)
                {
                    inv.Protocollo = inv.Data.ToString("yyMMddHHmmss") + (++counter).ToString("D5");
                    invii.Add(inv);
                }
            return new object[] { new XElement("codiceEsito", codice), new XElement("descrizioneEsito", descrizione),
                new XElement("dataAccoglienza", codice == "000" ? inv.Data.ToString("dd-MM-yyyy HH:mm:ss") : ""), new XElement("protocollo", inv.Protocollo ?? "") };
        }

        object[] Esiti(string login, XElement op)
        {
            if (!PinValido(Text(op, "pinCode"), Text(op, "opzionale1"))) return Negativo("010", "PINCODE NON VALIDO");
            List<Invio> found;
            if (Text(op, "protocollo") != "")
            {
                var inv = Trova(login, op);
                found = inv == null ? new List<Invio>() : new List<Invio> { inv };
            }
            else
            {
                DateTime from, to;
                if (!DateTime.TryParseExact(Text(op, "dataInizio"), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out from)
                    || !DateTime.TryParseExact(Text(op, "dataFine"), "dd-MM-yyyy", CultureInfo.InvariantCulture, DateTimeStyles.None, out to))
                    return Negativo("050", "DATE NON VALIDE");
                lock (invii) found = invii.Where(i => i.Login == login && i.Data.Date >= from && i.Data.Date <= to).ToList();
            }
            if (found.Count == 0) return Negativo("060", "NESSUN INVIO TROVATO");
            return new object[] { new XElement("esitoChiamata", "0"), new XElement("esitiPositivi", found.Select(i => new XElement("dettagliEsito",
                new XElement("protocollo", i.Protocollo), new XElement("dataInvio", i.Data.ToString("dd-MM-yyyy HH:mm:ss")),
                new XElement("descrizione", i.Count("E") == 0 ? "ELABORATO" : "ELABORATO CON ERRORI"),
                new XElement("nInviati", i.Records.Count), new XElement("nAccolti", i.Records.Count - i.Count("E")),
                new XElement("nErrori", i.Count("E")), new XElement("nWarnings", i.Count("W"))))) };
        }

        object[] Dettaglio(string login, XElement op)
        {
            if (!PinValido(Text(op, "pinCode"), Text(op, "opzionale1"))) return Negativo("010", "PINCODE NON VALIDO");
            var inv = Trova(login, op);
            if (inv == null) return Negativo("060", "PROTOCOLLO NON TROVATO");
            var csv = new StringBuilder("PROTOCOLLO;FILE;RIGA;ESITO;RECORD\r\n");
            foreach (var r in inv.Records.Where(r => r[2] != ""))
                csv.Append(inv.Protocollo + ";" + r[0] + ";" + r[1] + ";" + (r[2] == "E" ? "ERRORE: CAMPI MANCANTI" : "AVVISO: CAMPO VUOTO") + ";" + r[3] + "\r\n");
            var ms = new MemoryStream();
            using (var zip = new ZipArchive(ms, ZipArchiveMode.Create))
            using (var w = new StreamWriter(zip.CreateEntry(inv.Protocollo + "_errori.csv").Open()))
                w.Write(csv);
            return new object[] { new XElement("esitoChiamata", "0"),
                new XElement("esitiPositivi", new XElement("dettagliEsito", new XElement("csv", Convert.ToBase64String(ms.ToArray())))) };
        }

        object[] Ricevuta(string login, XElement op)
        {
            if (!PinValido(Text(op, "pinCode"), Text(op, "opzionale1"))) return Negativo("010", "PINCODE NON VALIDO");
            var inv = Trova(login, op);
            if (inv == null) return Negativo("060", "PROTOCOLLO NON TROVATO");
            // The receipt is a one-page Helvetica text PDF built from these lines. It is not the
            // real service's receipt document.
            var pdf = Pdf(new[] { "RICEVUTA DI INVIO", "Protocollo: " + inv.Protocollo, "Data accoglienza: " + inv.Data.ToString("dd-MM-yyyy HH:mm:ss"),
                "File: " + inv.FileName, "Proprietario: " + inv.Owner, "Inviante: " + login,
                "Record inviati: " + inv.Records.Count + "  accolti: " + (inv.Records.Count - inv.Count("E")) + "  errori: " + inv.Count("E") });
            return new object[] { new XElement("esitoChiamata", "0"),
                new XElement("esitiPositivi", new XElement("dettagliEsito", new XElement("pdf", Convert.ToBase64String(pdf)))) };
        }

        // ---- files ----
        static byte[] Pdf(IEnumerable<string> lines)
        {
            var text = "BT /F1 12 Tf 50 790 Td 18 TL " + string.Concat(lines.Select(l => "(" + l.Replace("\\", "\\\\").Replace("(", "\\(").Replace(")", "\\)") + ") Tj T* ")) + "ET";
            var objects = new[] { "<< /Type /Catalog /Pages 2 0 R >>", "<< /Type /Pages /Kids [3 0 R] /Count 1 >>",
                "<< /Type /Page /Parent 2 0 R /MediaBox [0 0 595 842] /Resources << /Font << /F1 4 0 R >> >> /Contents 5 0 R >>",
                "<< /Type /Font /Subtype /Type1 /BaseFont /Helvetica >>", "<< /Length " + text.Length + " >>\nstream\n" + text + "\nendstream" };
            var pdf = new StringBuilder("%PDF-1.4\n");
            var offsets = new List<int>();
            for (int i = 0; i < objects.Length; i++)
            {
                offsets.Add(pdf.Length);
                pdf.Append(i + 1).Append(" 0 obj\n").Append(objects[i]).Append("\nendobj\n");
            }
            int xref = pdf.Length;
            pdf.Append("xref\n0 " + (objects.Length + 1) + "\n0000000000 65535 f \n" + string.Concat(offsets.Select(o => o.ToString("D10") + " 00000 n \n")));
            pdf.Append("trailer\n<< /Size " + (objects.Length + 1) + " /Root 1 0 R >>\nstartxref\n" + xref + "\n%%EOF\n");
            return Latin1.GetBytes(pdf.ToString());
        }

        // A self-signed X.509 (v1) certificate, DER, holding the public key of rsa.
        byte[] Certificate()
        {
            var p = rsa.ExportParameters(false);
            byte[] sha256Rsa = { 6, 9, 0x2A, 0x86, 0x48, 0x86, 0xF7, 0x0D, 1, 1, 11 }, rsaOid = { 6, 9, 0x2A, 0x86, 0x48, 0x86, 0xF7, 0x0D, 1, 1, 1 }, nul = { 5, 0 };
            var name = Seq(Der(0x31, Seq(new byte[] { 6, 3, 0x55, 4, 3 }, Der(0x0C, Encoding.UTF8.GetBytes("SOAP stand-in")))));
            var validity = Seq(Der(0x17, Encoding.ASCII.GetBytes(DateTime.UtcNow.AddDays(-1).ToString("yyMMddHHmmss") + "Z")),
                Der(0x17, Encoding.ASCII.GetBytes(DateTime.UtcNow.AddYears(10).ToString("yyMMddHHmmss") + "Z")));
            var spki = Seq(Seq(rsaOid, nul), Der(3, new byte[] { 0 }.Concat(Seq(Int(p.Modulus), Int(p.Exponent))).ToArray()));
            var serial = Guid.NewGuid().ToByteArray();
            serial[0] = (byte)((serial[0] & 0x7F) | 1);
            var tbs = Seq(Int(serial), Seq(sha256Rsa, nul), name, validity, name, spki);
            var signature = rsa.SignData(tbs, HashAlgorithmName.SHA256, RSASignaturePadding.Pkcs1);
            return Seq(tbs, Seq(sha256Rsa, nul), Der(3, new byte[] { 0 }.Concat(signature).ToArray()));
        }

        static byte[] Seq(params byte[][] content) => Der(0x30, content);
        static byte[] Int(byte[] value) => Der(2, value[0] >= 0x80 ? new byte[] { 0 }.Concat(value).ToArray() : value);

        static byte[] Der(byte tag, params byte[][] content)
        {
            var c = content.SelectMany(x => x).ToArray();
            var length = c.Length < 128 ? new[] { (byte)c.Length } : c.Length < 256 ? new byte[] { 0x81, (byte)c.Length } : new byte[] { 0x82, (byte)(c.Length >> 8), (byte)c.Length };
            return new[] { tag }.Concat(length).Concat(c).ToArray();
        }
    }
}
