// Stand-in for the EU VAT-number check service (VIES, SOAP 1.1 operation checkVat) that
// 004_QuickMastro's QuickMastro.eu.europa.ec.checkVatService calls. It listens on 127.0.0.1 and
// answers from a register file of traders, one per line: country;number;name;address (a '|' in the
// address is a line break). A number is valid when its country is a member state, its form is
// right (Italian numbers: 11 digits with a correct check digit) and the register holds it; an
// unknown country or a malformed request is answered with the fault INVALID_INPUT, as the service does.
// Start: mono ViesCheckVat.exe [register file] [port (8085, where My.Settings.VatCheckServiceUrl points)]
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text;
using System.Text.RegularExpressions;
using System.Xml.Linq;

namespace ViesCheckVat
{
    public static class Server
    {
        static readonly XNamespace Soap = "http://schemas.xmlsoap.org/soap/envelope/";
        static readonly XNamespace Types = "urn:ec.europa.eu:taxud:vies:services:checkVat:types";
        static readonly HashSet<string> Members = new HashSet<string>("AT BE BG CY CZ DE DK EE EL ES FI FR HR HU IE IT LT LU LV MT NL PL PT RO SE SI SK XI".Split(' '));

        public static int Main(string[] args)
        {
            var register = new Dictionary<string, string[]>(StringComparer.OrdinalIgnoreCase);
            if (args.Length > 0)
                foreach (var line in File.ReadAllLines(args[0]))
                {
                    var p = line.Split(';');
                    if (p.Length >= 4) register[p[0].Trim() + Clean(p[1])] = new[] { p[2].Trim(), p[3].Trim().Replace("|", "\n") };
                }
            int port = args.Length > 1 ? int.Parse(args[1]) : 8085;
            var listener = new HttpListener();
            listener.Prefixes.Add("http://127.0.0.1:" + port + "/");
            listener.Start();
            Console.WriteLine("checkVat stand-in on http://127.0.0.1:" + port + "/ with " + register.Count + " traders");
            while (true)
            {
                var ctx = listener.GetContext();
                string body;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8)) body = r.ReadToEnd();
                var (status, xml) = Answer(body, register);
                var bytes = Encoding.UTF8.GetBytes(xml);
                ctx.Response.StatusCode = status;
                ctx.Response.ContentType = "text/xml; charset=utf-8";
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
        }

        static string Clean(string s) => Regex.Replace(s ?? "", @"[\s.\-]", "").ToUpperInvariant();

        // Italian VAT numbers: 11 digits, the last a check digit over the first ten (odd places as
        // they are, even places doubled less 9 when over 9).
        static bool ItalianCheckDigit(string n)
        {
            if (!Regex.IsMatch(n, @"^\d{11}$")) return false;
            int sum = 0;
            for (int i = 0; i < 10; i++)
            {
                int d = n[i] - '0';
                if (i % 2 == 1) { d *= 2; if (d > 9) d -= 9; }
                sum += d;
            }
            return (10 - sum % 10) % 10 == n[10] - '0';
        }

        public static (int, string) Answer(string request, IDictionary<string, string[]> register)
        {
            XElement call;
            try { call = XDocument.Parse(request).Descendants(Types + "checkVat").Single(); }
            catch (Exception) { return (500, Fault("INVALID_INPUT")); }
            string cc = ((string)call.Element(Types + "countryCode") ?? "").Trim().ToUpperInvariant();
            string number = Clean((string)call.Element(Types + "vatNumber"));
            if (!Members.Contains(cc) || number.Length == 0) return (500, Fault("INVALID_INPUT"));
            bool formOk = cc == "IT" ? ItalianCheckDigit(number) : Regex.IsMatch(number, @"^[0-9A-Z+*]{2,12}$");
            register.TryGetValue(cc + number, out var trader);
            bool valid = formOk && trader != null;
            var reply = new XElement(Types + "checkVatResponse",
                new XElement(Types + "countryCode", cc),
                new XElement(Types + "vatNumber", number),
                new XElement(Types + "requestDate", DateTime.Today.ToString("yyyy-MM-dd")),
                new XElement(Types + "valid", valid ? "true" : "false"),
                new XElement(Types + "name", valid ? trader[0] : "---"),
                new XElement(Types + "address", valid ? trader[1] : "---"));
            return (200, Envelope(reply));
        }

        static string Envelope(XElement content) =>
            new XDocument(new XElement(Soap + "Envelope", new XAttribute(XNamespace.Xmlns + "soap", Soap), new XElement(Soap + "Body", content))).ToString(SaveOptions.DisableFormatting);

        static string Fault(string code) =>
            Envelope(new XElement(Soap + "Fault", new XElement("faultcode", "soap:Server"), new XElement("faultstring", code)));
    }
}
