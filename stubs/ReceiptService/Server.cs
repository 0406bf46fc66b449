// Stand-in for the online commercial-document (electronic receipt) service that 004_QuickMastro's
// ReturnReceiptSubmission.ReceiptSubmitter posts to (the url= line of its saved-data file). Written
// from what ReceiptSubmitter sends and what DigitalReceiptForm reads back (QuickMastro.Esiti.Esito).
// Request: POST of the JSON {tipo: documento|reso|annullo, login, password, pin, partitaIva, documento}.
// Answer: one outcome {esito, idtrx, progressivo, errori: [{codice, descrizione}]}.
// - login, password and pin must equal those of its settings file, and the 11-digit VAT number in
//   partitaIva (with or without the "IT" country code) the settings' partitaIva: else HTTP 403.
// - a documento needs a positive ammontareComplessivo and at least one elementoContabile;
// - a reso or annullo must name in progressivoCollegato a documento it issued to that VAT number and
//   not yet cancelled; a reso must be positive and not above what is left of that documento after
//   the earlier returns; an annullo cancels what is left.
// Each accepted document gets the next progressive number and a transaction id, and is kept (one
// JSON line each) in the documents file, which a new start reads back.
// Start: mono ReceiptService.exe [port (0: a free one)] [settings file] [documents file]
// The settings file holds lines key=value: login, password, pin, partitaIva.
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace ReceiptService
{
    public class Server
    {
        readonly HttpListener listener = new HttpListener();
        readonly Dictionary<string, string> settings = new Dictionary<string, string>(StringComparer.OrdinalIgnoreCase);
        readonly List<JObject> documents = new List<JObject>();
        readonly string documentsFile;
        public readonly int Port;
        public string Url => "http://127.0.0.1:" + Port + "/";

        public static int Main(string[] args)
        {
            if (args.Length < 2)
            {
                Console.Error.WriteLine("usage: ReceiptService.exe port|0 settings-file [documents-file]");
                return 2;
            }
            var server = new Server(int.Parse(args[0]), args[1], args.Length > 2 ? args[2] : null);
            Console.WriteLine("receipt service stand-in listening on " + server.Url);
            Thread.Sleep(Timeout.Infinite);
            return 0;
        }

        public Server(int port, string settingsFile, string documentsFile = null)
        {
            foreach (var line in File.ReadAllLines(settingsFile))
            {
                int i = line.IndexOf('=');
                if (i > 0) settings[line.Substring(0, i).Trim()] = line.Substring(i + 1).Trim();
            }
            this.documentsFile = documentsFile ?? settingsFile + ".documents";
            if (File.Exists(this.documentsFile))
                documents.AddRange(File.ReadAllLines(this.documentsFile).Where(l => l.Trim() != "").Select(JObject.Parse));
            if (port == 0)
            {
                var free = new TcpListener(IPAddress.Loopback, 0);
                free.Start();
                port = ((IPEndPoint)free.LocalEndpoint).Port;
                free.Stop();
            }
            Port = port;
            listener.Prefixes.Add(Url);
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

        void Handle(HttpListenerContext ctx)
        {
            int status = 200;
            JObject answer;
            try
            {
                JObject req;
                using (var r = new StreamReader(ctx.Request.InputStream, Encoding.UTF8))
                    req = ctx.Request.HttpMethod == "POST" ? JObject.Parse(r.ReadToEnd()) : null;
                if (req == null) { status = 405; answer = Refusal("405", "Only POST is accepted."); }
                else if (!Authorised(req)) { status = 403; answer = Refusal("403", "Credentials refused for this VAT number."); }
                else lock (documents) answer = Process(req);
            }
            catch (JsonException ex) { status = 400; answer = Refusal("400", "Unreadable request: " + ex.Message); }
            catch (Exception ex) { status = 500; answer = Refusal("500", ex.Message); }
            try
            {
                var bytes = Encoding.UTF8.GetBytes(answer.ToString(Formatting.None));
                ctx.Response.StatusCode = status;
                ctx.Response.ContentType = "application/json; charset=utf-8";
                ctx.Response.ContentLength64 = bytes.Length;
                ctx.Response.OutputStream.Write(bytes, 0, bytes.Length);
                ctx.Response.Close();
            }
            catch (Exception) { } // the client went away
        }

        static string VatNumber(string s) => Regex.Match(s ?? "", @"(?<!\d)\d{11}(?!\d)").Value;

        bool Authorised(JObject req)
        {
            string Setting(string k) => settings.TryGetValue(k, out var v) ? v : null;
            string vat = VatNumber(Setting("partitaIva"));
            return new[] { "login", "password", "pin" }.All(k => Setting(k) != null && Setting(k) != "" && (string)req[k] == Setting(k))
                && vat != "" && VatNumber((string)req["partitaIva"]) == vat;
        }

        static decimal Amount(JToken t) =>
            decimal.TryParse((string)t ?? "", NumberStyles.Number, CultureInfo.InvariantCulture, out var d) ? d : 0;

        // What is left of an issued documento after its returns (0 once cancelled).
        decimal Remaining(JObject original)
        {
            string prog = (string)original["progressivo"];
            var linked = documents.Where(d => (string)d["progressivoCollegato"] == prog).ToList();
            if (linked.Any(d => (string)d["tipo"] == "annullo")) return 0;
            return (decimal)original["importo"] - linked.Sum(d => (decimal)d["importo"]);
        }

        JObject Process(JObject req)
        {
            string tipo = (string)req["tipo"], vat = VatNumber((string)req["partitaIva"]);
            var doc = req["documento"]?["documentoCommerciale"] as JObject;
            if (doc == null) return Refusal("DOCUMENTO", "The request holds no documentoCommerciale.");
            decimal amount = Amount(doc["ammontareComplessivo"]);
            string linkedTo = ((string)doc["progressivoCollegato"] ?? "").Trim();
            switch (tipo)
            {
                case "documento":
                    if (amount <= 0) return Refusal("IMPORTO", "ammontareComplessivo must be greater than 0.");
                    if (!(doc["elementoContabile"] is JArray lines) || lines.Count == 0)
                        return Refusal("ELEMENTI", "The document holds no elementoContabile.");
                    linkedTo = "";
                    break;
                case "reso":
                case "annullo":
                    var original = documents.FirstOrDefault(d => (string)d["tipo"] == "documento" && (string)d["progressivo"] == linkedTo && (string)d["partitaIva"] == vat);
                    if (original == null) return Refusal("COLLEGATO", "Document " + linkedTo + " was never issued to " + vat + ".");
                    decimal left = Remaining(original);
                    if (left <= 0) return Refusal("ANNULLATO", "Document " + linkedTo + " is already cancelled or fully returned.");
                    if (tipo == "annullo") amount = left;
                    else if (amount <= 0) return Refusal("IMPORTO", "The amount returned must be greater than 0.");
                    else if (amount > left)
                        return Refusal("IMPORTO", "Return of " + amount.ToString("0.00", CultureInfo.InvariantCulture) + " above the "
                            + left.ToString("0.00", CultureInfo.InvariantCulture) + " left of document " + linkedTo + ".");
                    break;
                default:
                    return Refusal("TIPO", "Unknown tipo '" + tipo + "'.");
            }
            int n = documents.Count + 1;
            var now = DateTime.Now;
            var kept = new JObject
            {
                ["tipo"] = tipo, ["partitaIva"] = vat, ["importo"] = amount, ["progressivoCollegato"] = linkedTo,
                ["progressivo"] = "DC" + now.Year + "/" + n.ToString("0000000000"),
                ["idtrx"] = now.ToString("yyyyMMdd") + n.ToString("000000"),
                ["ricevuto"] = now.ToString("s"), ["documento"] = req["documento"]
            };
            documents.Add(kept);
            File.AppendAllText(documentsFile, kept.ToString(Formatting.None) + Environment.NewLine);
            return new JObject { ["esito"] = true, ["idtrx"] = kept["idtrx"], ["progressivo"] = kept["progressivo"], ["errori"] = new JArray() };
        }

        static JObject Refusal(string code, string text) =>
            new JObject { ["esito"] = false, ["errori"] = new JArray(new JObject { ["codice"] = code, ["descrizione"] = text }) };
    }
}
