// Stand-in for the e-invoicing provider's REST API (SIFEN, Paraguay), for tests and runs: an HTTP server on
// 127.0.0.1 that checks posted documents and batches, issues CDCs, answers batch queries and receiver
// nominations, computing every reply from what it was sent. Usage: ApiServer PORT
// Control: POST /stub/set-offline (body true|false), GET /stub/ultima-nominacion.
using System.Net;
using System.Security;
using System.Text;
using System.Text.Json.Nodes;
using System.Text.RegularExpressions;

// Requests are served one at a time: the loop awaits each request, stores it in ctx, and Handle
// and its helpers reply through that shared context, so the counters and dictionaries are only
// touched by one request at a time. All state lives only in memory: the offline switch, the
// batches, the issued CDCs and the last nomination. A restart therefore forgets every issued CDC
// and batch and starts the counters again from zero, unlike the real service, which keeps what it
// has issued.
int port = args.Length > 0 ? int.Parse(args[0]) : 18080, seqOp = 0, seqLote = 0;
bool offline = false;
string? lastNom = null;
var lotes = new Dictionary<string, Lote>();
var issued = new HashSet<string>();
var http = new HttpListener();
HttpListenerContext ctx;
http.Prefixes.Add($"http://127.0.0.1:{port}/");
http.Start();
Console.WriteLine($"ApiServer listening on http://127.0.0.1:{port}/");
while (true)
{
    ctx = await http.GetContextAsync();
    try { Handle(); } catch (Exception e) { try { Send(500, Err("500", e.Message)); } catch { } }
}

void Handle()
{
    var rq = ctx.Request;
    var path = rq.Url!.AbsolutePath.TrimEnd('/').ToLowerInvariant();
    var text = new StreamReader(rq.InputStream, Encoding.UTF8).ReadToEnd();
    bool get = rq.HttpMethod == "GET";
    if (path == "/stub/set-offline" && !get)
    {
        var v = text.Trim().Trim('"').ToLowerInvariant();
        if (v is not ("true" or "false")) { Send(400, Err("400", "cuerpo esperado: true o false")); return; }
        offline = v == "true";
        if (!offline) foreach (var l in lotes.Values.Where(l => l.Sent == null).Distinct().ToList()) Enviar(l);
        Send(200, JsonValue.Create(offline)); return;
    }
    if (path == "/stub/ultima-nominacion")
    {
        if (lastNom == null) Send(404, Err("404", "no se recibió ninguna nominación")); else Reply(200, lastNom);
        return;
    }
    JsonNode? body = null;
    if (!get)
        try { body = JsonNode.Parse(text); }
        catch (Exception e) { Send(400, Err("400", "JSON inválido: " + e.Message)); return; }
    if (path.EndsWith("/consulta/lote")) Consulta(get ? rq.QueryString["numeroLote"] : body?["consultaLote"]?["numeroLote"]?.ToString());
    else if (get) Send(404, Err("404", "ruta desconocida: " + path));
    else if (path.EndsWith("/evento/nominacion")) { lastNom = text; Nominar(body); }
    else if (body is JsonObject o && o.ContainsKey("documentos")) Lote(o["documentos"] as JsonArray);
    else Documento(body);
}

void Documento(JsonNode? n)
{
    var (d, err) = ParseDoc(n);
    if (d == null) { Send(400, Err("400", err!)); return; }
    issued.Add(d.Cdc);
    var e = SetCheck(d);
    Send(201, new JsonObject
    {
        ["cdc"] = d.Cdc, ["estado"] = offline ? "GUARDADO" : "OK", ["operationId"] = ++seqOp,
        ["fechaRecepcion"] = Now(), ["tipoEnvio"] = "SINCRONO", ["deGenerado"] = d.Xml,
        ["respuestaProcesamiento"] = offline ? null : new JsonObject
        {
            ["estado"] = "PROCESADO", ["estadoSet"] = e == null ? "Aprobado" : "Rechazado", ["fechaProcesamiento"] = Now(),
            ["numeroProtocoloAutorizacion"] = e == null ? Protocolo(seqOp) : null,
            ["resultadoProcesamiento"] = Res(d), ["resultados"] = new JsonArray(Res(d))
        }
    });
}

void Lote(JsonArray? docs)
{
    if (docs == null || docs.Count == 0) { Send(400, Err("400", "documentos debe ser un array no vacío")); return; }
    var ok = new List<Doc>();
    JsonArray res = [], errs = [];
    foreach (var n in docs)
    {
        var (d, e) = ParseDoc(n);
        var o = n as JsonObject;
        var item = new JsonObject
        {
            ["cdc"] = d?.Cdc, ["estado"] = d == null ? "ERROR" : "OK", ["operationId"] = ++seqOp,
            ["nroEstablecimiento"] = Int(o, "establecimiento"), ["puntodeExpedicion"] = Int(o, "puntoExpedicion"),
            ["nroDocumento"] = Int(o, "numero"), ["numeroSerie"] = o?["numeroSerie"]?.ToString() ?? ""
        };
        if (d == null) { item["codigoError"] = "400"; item["descripcion"] = e; errs.Add(item); continue; }
        item["deGenerado"] = d.Xml; issued.Add(d.Cdc); ok.Add(d); res.Add(item);
    }
    var datos = new JsonObject { ["fechaProcesamiento"] = Now() };
    var r = new JsonObject { ["operationId"] = ++seqOp, ["datosProcesamientoLote"] = datos, ["resultados"] = res, ["errores"] = errs };
    if (ok.Count == 0)
    {
        r["estado"] = "RECHAZADO"; datos["codigoRespuestaSet"] = 301;
        datos["mensaje"] = "Lote no encolado: ningún documento válido";
    }
    else
    {
        var l = new Lote(++seqLote, ok);
        lotes[l.Numero.ToString()] = l;
        r["estado"] = offline ? "GUARDADO" : "OK"; r["numeroLote"] = l.Numero;
        if (offline) datos["mensaje"] = "SET fuera de línea: lote guardado para envío posterior";
        else
        {
            Enviar(l);
            datos["codigoRespuestaSet"] = 300; datos["mensaje"] = "Lote recibido con éxito";
            datos["numeroProtocoloAutorizacion"] = l.Protocolo;
        }
    }
    Send(201, r);
}

// Hands a batch to the SET: it gets its protocol number and is processed one second later.
void Enviar(Lote l) { l.Sent = DateTime.Now; l.Protocolo = Protocolo(++seqOp); lotes[l.Protocolo] = l; }

void Consulta(string? key)
{
    if (string.IsNullOrWhiteSpace(key)) { Send(400, Err("400", "falta consultaLote.numeroLote")); return; }
    if (!lotes.TryGetValue(key.Trim(), out var l)) { Send(400, Err("400", $"lote {key} inexistente")); return; }
    bool done = l.Sent != null && DateTime.Now - l.Sent.Value >= TimeSpan.FromSeconds(1);
    var rp = new JsonArray();
    if (done)
        foreach (var d in l.Docs)
        {
            var e = SetCheck(d);
            rp.Add(new JsonObject
            {
                ["cdc"] = d.Cdc, ["estadoSet"] = e == null ? "Aprobado" : "Rechazado",
                ["codAutorizacion"] = e == null ? (int)(long.Parse(d.Cdc[^10..]) % 1000000000) : null,
                ["resultados"] = new JsonArray(Res(d))
            });
        }
    Send(201, new JsonObject
    {
        ["codigoRespuestaLote"] = done ? "0362" : "0361",
        ["mensajeRespuestaLote"] = done ? $"Procesamiento de lote {l.Numero} concluido"
            : l.Sent == null ? $"Lote {l.Numero} guardado, pendiente de envío a la SET" : $"Lote {l.Numero} en procesamiento",
        ["fechaProcesoLote"] = Now(), ["respuestaProcesamiento"] = rp
    });
}

void Nominar(JsonNode? n)
{
    var arr = n?["nominaciones"] as JsonArray;
    if (n is not JsonObject o || (arr == null && !o.ContainsKey("cdc")) || arr?.Count == 0)
    { Send(400, Err("400", "se espera un objeto con cdc o un array nominaciones no vacío")); return; }
    var res = new JsonArray();
    foreach (var it in arr ?? [o.DeepClone()])
    {
        var cdc = it?["cdc"]?.ToString();
        bool ok = cdc != null && issued.Contains(cdc);
        var id = it?["idEvento"]?.ToString() ?? (++seqOp).ToString();
        res.Add(new JsonObject
        {
            ["estado"] = ok ? "Aprobado" : "Rechazado", ["codigo"] = ok ? "0600" : "0601", ["codigoSet"] = ok ? "0600" : "4002",
            ["mensaje"] = ok ? $"Nominación registrada para el CDC {cdc}"
                : string.IsNullOrEmpty(cdc) ? "falta el cdc" : $"CDC {cdc} inexistente: no fue emitido",
            ["idEvento"] = id, ["protocoloAutorizacion"] = ok ? Protocolo(++seqOp) : null
        });
    }
    Send(201, new JsonObject
    {
        ["fechaProceso"] = Now(), ["tipoEnvio"] = "SINCRONO",
        ["respuestaProcesamientoEvento"] = new JsonObject { ["resultadoProcesamiento"] = res }
    });
}

(Doc?, string?) ParseDoc(JsonNode? n)
{
    if (n is not JsonObject o) return (null, "el documento debe ser un objeto JSON");
    foreach (var k in new[] { "tipoDocumento", "establecimiento", "puntoExpedicion", "numero", "fecha", "rucEmisor", "total" })
        if (o[k] == null || o[k]!.ToString() == "") return (null, $"falta el campo requerido '{k}'");
    var ruc = new Regex(@"^\d{1,8}-\d$");
    long? Num(string k) => long.TryParse(o[k]!.ToString(), out var v) ? v : null;
    var (tipo, est, pto, num) = (Num("tipoDocumento"), Num("establecimiento"), Num("puntoExpedicion"), Num("numero"));
    if (tipo is not (>= 1 and <= 8)) return (null, "tipoDocumento debe estar entre 1 y 8");
    if (est is not (>= 1 and <= 999)) return (null, "establecimiento debe estar entre 1 y 999");
    if (pto is not (>= 1 and <= 999)) return (null, "puntoExpedicion debe estar entre 1 y 999");
    if (num is not (>= 1 and <= 9999999)) return (null, "numero debe estar entre 1 y 9999999");
    if (!DateTime.TryParse(o["fecha"]!.ToString(), out var fecha)) return (null, "fecha inválida (se espera AAAA-MM-DD)");
    var em = o["rucEmisor"]!.ToString();
    if (!ruc.IsMatch(em)) return (null, "rucEmisor inválido (se espera NNNNNNNN-D)");
    var rec = o["rucReceptor"]?.ToString() is { Length: > 0 } x ? x : null;
    if (rec != null && !ruc.IsMatch(rec)) return (null, "rucReceptor inválido (se espera NNNNNNNN-D)");
    if (!decimal.TryParse(o["total"]!.ToString(), out var total) || total <= 0) return (null, "total debe ser un número mayor que 0");
    var serie = o["numeroSerie"]?.ToString() ?? "";
    var p = em.Split('-');
    var b = $"{tipo:D2}{long.Parse(p[0]):D8}{p[1]}{est:D3}{pto:D3}{num:D7}1{fecha:yyyyMMdd}1{Random.Shared.Next(1, 1000000000):D9}";
    var cdc = b + Dv(b);
    var xml = $"<DE Id=\"{cdc}\"><dDVId>{cdc[^1]}</dDVId><dFeEmiDE>{fecha:yyyy-MM-ddTHH:mm:ss}</dFeEmiDE><iTiDE>{tipo}</iTiDE>" +
        $"<dRucEm>{p[0]}</dRucEm><dDVEmi>{p[1]}</dDVEmi><dEst>{est:D3}</dEst><dPunExp>{pto:D3}</dPunExp><dNumDoc>{num:D7}</dNumDoc>" +
        $"<dSerieNum>{SecurityElement.Escape(serie)}</dSerieNum><dRucRec>{rec}</dRucRec><dTotGralOpe>{total}</dTotGralOpe></DE>";
    return (new Doc(cdc, rec, xml), null);
}

// SET-side check, applied after acceptance: the receiver RUC's check digit must be right.
string? SetCheck(Doc d)
{
    if (d.RucRec == null) return null;
    var p = d.RucRec.Split('-');
    var dv = Dv(p[0]);
    return $"{dv}" == p[1] ? null : $"RUC del receptor {d.RucRec}: dígito verificador incorrecto (corresponde {dv})";
}

JsonObject Res(Doc d)
{
    var e = SetCheck(d);
    return new JsonObject
    {
        ["codigoInSifen"] = e == null ? "0" : "1", ["mensaje"] = e == null ? "Documento procesado" : "Documento rechazado por la SET",
        ["codigoSet"] = e == null ? 260 : 1301, ["mensajeSet"] = e ?? "Aprobado",
        ["ayuda"] = e == null ? "" : "Corrija el RUC del receptor"
    };
}

// Modulo-11 check digit, weights 2..11 cycling from the right.
static int Dv(string digits)
{
    int sum = 0, w = 2;
    for (int i = digits.Length - 1; i >= 0; i--) { sum += (digits[i] - '0') * w; w = w == 11 ? 2 : w + 1; }
    return sum % 11 <= 1 ? 0 : 11 - sum % 11;
}

static int? Int(JsonObject? o, string k) => int.TryParse(o?[k]?.ToString(), out var v) ? v : null;
static string Now() => DateTime.Now.ToString("yyyy-MM-ddTHH:mm:ss");
static string Protocolo(int n) => $"{DateTime.Now:yyMMdd}{n:D7}";
static JsonObject Err(string code, string msg) =>
    new() { ["code"] = code, ["message"] = msg, ["type"] = code == "400" ? "BAD_REQUEST" : "ERROR", ["userMesagge"] = msg };
void Send(int status, JsonNode? n) =>
    Reply(status, n?.ToJsonString(new() { Encoder = System.Text.Encodings.Web.JavaScriptEncoder.UnsafeRelaxedJsonEscaping }) ?? "null");
void Reply(int status, string json)
{
    var (b, r) = (Encoding.UTF8.GetBytes(json), ctx.Response);
    r.StatusCode = status; r.ContentType = "application/json; charset=utf-8"; r.ContentLength64 = b.Length;
    r.OutputStream.Write(b); r.Close();
}

record Doc(string Cdc, string? RucRec, string Xml);
class Lote(int n, List<Doc> d) { public int Numero = n; public List<Doc> Docs = d; public DateTime? Sent; public string? Protocolo; }
