// Stand-in for the national health-insurance web service (V-Claim REST) that BPJSIntegration calls; it is not
// that service. An HttpListener on 127.0.0.1 (port from the first argument, 18080 by default) answers only the
// endpoints the VB code calls, in the service's envelope {"metaData":{"code","message"},"response"}; a lookup of
// something it does not hold answers code "201" with a null response (the grouper save: HTTP 404). Every request
// must carry X-Cons-ID, X-Timestamp and X-Signature = base64(HMAC-SHA256(secret, "consid&timestamp")); otherwise
// HTTP 401.
// data.json beside it holds the consumer id and secret, the participants, their referrals and the reference lists.
// SEPs, outgoing referrals, approval requests and grouper/transaction mappings are kept in memory.
using System.Net;
using System.Security.Cryptography;
using System.Text;
using System.Text.Json.Nodes;

// Requests are answered from a table of routes, each an HTTP method and a path pattern whose '*'
// segments are captured and passed to its handler in order. Handle splits the path into unescaped
// segments, checks the signature before it looks for a route, and runs the first matching handler
// under a lock on seps, so handlers never run at once. Flat turns each request block into a string
// map, and NewSep stores that map itself as the SEP record. New SEP and referral numbers join
// ppkPelayanan, the month and year, a letter and a six-digit counter that starts from the time of
// day.
var data = JsonNode.Parse(File.ReadAllText(Path.Combine(AppContext.BaseDirectory, "data.json"))).AsObject();
string consId = S(data, "consId"), secret = S(data, "secret");
var rujukan = data["rujukan"].AsArray().Select(n => n.AsObject()).ToList(); // incoming, plus outgoing ones (with noSep)
var seps = new Dictionary<string, Dictionary<string, string>>(StringComparer.OrdinalIgnoreCase);
var pengajuan = new Dictionary<string, bool>();
var grouper = new List<(string noMR, string noSep)>();
int seq = (int)(DateTime.Now.TimeOfDay.TotalSeconds * 10) % 900000;

var routes = new List<(string method, string[] pattern, Func<string[], JsonNode, string, (string, string, JsonNode)> f)>();
void R(string m, string p, Func<string[], JsonNode, string, (string, string, JsonNode)> f) => routes.Add((m, p.Split('/'), f));

// Reference lists
R("GET", "referensi/poli/*", (a, b, _) => Reply("poli", Pick("poli", x => (S(x, "kode") + " " + S(x, "nama")).Contains(a[0], StringComparison.OrdinalIgnoreCase))));
R("GET", "referensi/dokter/pelayanan/*/tglPelayanan/*/Spesialis/*", (a, b, _) => Reply("list", Pick("dokter", x => S(x, "pelayanan") == a[0] && S(x, "spesialis") == a[2])));
R("GET", "referensi/propinsi", (a, b, _) => Reply("list", Pick("propinsi", x => true)));
R("GET", "referensi/kabupaten/propinsi/*", (a, b, _) => Reply("list", Pick("kabupaten", x => S(x, "propinsi") == a[0])));
R("GET", "referensi/kecamatan/kabupaten/*", (a, b, _) => Reply("list", Pick("kecamatan", x => S(x, "kabupaten") == a[0])));
R("GET", "referensi/faskes/*/*", (a, b, _) => Reply("faskes", Pick("faskes", x => S(x, "jenis") == a[1] && (S(x, "kode") == a[0] || S(x, "nama").Contains(a[0], StringComparison.OrdinalIgnoreCase)))));
R("GET", "referensi/diagnosa/*", (a, b, _) => Reply("diagnosa", Pick("diagnosa", x => S(x, "kode").StartsWith(a[0], StringComparison.OrdinalIgnoreCase) || S(x, "nama").Contains(a[0], StringComparison.OrdinalIgnoreCase))));

// Participants
R("GET", "Peserta/Peserta/*", (a, b, _) => P(a[0]) is { } p ? Ok(new JsonObject { ["peserta"] = POld(p) }) : No("Peserta tidak ditemukan"));
R("GET", "peserta/peserta/nik/*", (a, b, _) => P(a[0]) is { } p ? Ok(new JsonObject { ["peserta"] = POld(p) }) : No("Peserta tidak ditemukan"));
R("GET", "peserta/nokartu/*/tglSEP/*", (a, b, _) => P(a[0]) is { } p ? Ok(new JsonObject { ["peserta"] = PNew(p, a[1]) }) : No("Peserta tidak ditemukan"));
R("GET", "peserta/nik/*/tglSEP/*", (a, b, _) => P(a[0]) is { } p ? Ok(new JsonObject { ["peserta"] = PNew(p, a[1]) }) : No("Peserta tidak ditemukan"));

// Referrals: from primary care (faskes 1) and from hospitals (faskes 2, including the outgoing ones made here)
R("GET", "Rujukan/*", (a, b, _) => OneRuj(r => S(r, "faskes") == "1" && Eq(r, "noKunjungan", a[0])));
R("GET", "Rujukan/RS/*", (a, b, _) => OneRuj(r => S(r, "faskes") == "2" && Eq(r, "noKunjungan", a[0])));
R("GET", "Rujukan/Peserta/*", (a, b, _) => OneRuj(r => S(r, "faskes") == "1" && Eq(r, "noKartu", a[0])));
R("GET", "Rujukan/List/Peserta/*", (a, b, _) => ListRuj("1", a[0]));
R("GET", "Rujukan/RS/List/Peserta/*", (a, b, _) => ListRuj("2", a[0]));
R("POST", "Rujukan/insert", (a, b, _) =>
{
    var t = Flat(b?["request"]?["t_rujukan"]);
    if (!seps.TryGetValue(G(t, "noSep"), out var sep)) return No("No. SEP tidak ditemukan");
    var no = $"{G(sep, "ppkPelayanan")}{DateTime.Now:MMyy}B{++seq:D6}";
    var r = new JsonObject { ["noKunjungan"] = no, ["faskes"] = "2", ["noKartu"] = sep["noKartu"], ["noSep"] = sep["noSep"], ["provPerujuk"] = G(sep, "ppkPelayanan") };
    rujukan.Add(SetRuj(r, t));
    return Ok(new JsonObject { ["rujukan"] = new JsonObject { ["noRujukan"] = no, ["tglRujukan"] = S(r, "tglKunjungan"), ["tujuanRujukan"] = KN("faskes", S(r, "ppkDirujuk")) } });
});
R("POST", "Rujukan/update", (a, b, _) =>
{
    var t = Flat(b?["request"]?["t_rujukan"]);
    if (Out(G(t, "noRujukan")) is not { } r) return No("No. Rujukan tidak ditemukan");
    SetRuj(r, t);
    return Ok(new JsonObject { ["rujukan"] = new JsonObject { ["noRujukan"] = S(r, "noKunjungan") } });
});
R("DELETE", "Rujukan/delete", (a, b, _) =>
{
    if (Out(G(Flat(b?["request"]?["t_rujukan"]), "noRujukan")) is not { } r) return No("No. Rujukan tidak ditemukan");
    rujukan.Remove(r);
    return Ok(S(r, "noKunjungan"));
});

// SEP approval requests (pengajuan) and their approval
R("POST", "Sep/pengajuanSEP", (a, b, _) =>
{
    var t = Flat(b?["request"]?["t_sep"]);
    if (P(G(t, "noKartu")) is null) return No("Peserta tidak ditemukan");
    pengajuan[$"{G(t, "noKartu")}|{G(t, "tglSep")}|{G(t, "jnsPelayanan")}"] = false;
    return Ok(G(t, "noKartu"));
});
R("POST", "SEP/aprovalSEP", (a, b, _) =>
{
    var t = Flat(b?["request"]?["t_sep"]);
    var key = $"{G(t, "noKartu")}|{G(t, "tglSep")}|{G(t, "jnsPelayanan")}";
    if (!pengajuan.ContainsKey(key)) return No("Pengajuan SEP tidak ditemukan");
    pengajuan[key] = true;
    return Ok(G(t, "noKartu"));
});

// SEP: create, read, change, discharge, delete; visit history; transaction mapping and grouper
R("POST", "SEP/insert", (a, b, _) => NewSep(b) is var (err, s) && err == null ? Ok(s["noSep"]) : No(err));
R("POST", "SEP/1.1/insert", (a, b, _) => NewSep(b) is var (err, s) && err == null ? Ok(new JsonObject { ["sep"] = View(s) }) : No(err));
R("GET", "SEP/*", (a, b, _) => seps.TryGetValue(a[0], out var s) ? Ok(View(s)) : No("No. SEP tidak ditemukan"));
R("PUT", "SEP/1.1/Update", (a, b, _) => ChangeSep(b, "t_sep"));
R("PUT", "Sep/Update", (a, b, _) => ChangeSep(b, "t_sep"));
R("PUT", "Sep/updtglplg", (a, b, _) => ChangeSep(b, "t_sep"));
R("POST", "SEP/map/trans", (a, b, _) => ChangeSep(b, "t_map_sep"));
R("DELETE", "SEP/Delete", (a, b, _) => seps.Remove(G(Flat(b?["request"]?["t_sep"]), "noSep"), out var s) ? Ok(s["noSep"]) : No("No. SEP tidak ditemukan"));
R("GET", "SEP/peserta/*", (a, b, _) =>
{
    if (P(a[0]) is null) return No("Peserta tidak ditemukan");
    var list = seps.Values.Where(s => SameText(s["noKartu"], a[0])).OrderByDescending(s => G(s, "tglSep")).Select(s => (JsonNode)new JsonObject
    {
        ["noSEP"] = s["noSep"], ["tglSEP"] = G(s, "tglSep"), ["tglPulang"] = G(s, "tglPulang") is "" ? null : s["tglPulang"],
        ["jnsPelayanan"] = G(s, "jnsPelayanan"),
        ["poliTujuan"] = new JsonObject { ["kdPoli"] = G(s, "tujuan"), ["nmPoli"] = Nm("poli", G(s, "tujuan")) },
        ["diagnosa"] = new JsonObject { ["kodeDiagnosa"] = G(s, "diagAwal"), ["namaDiagnosa"] = Nm("diagnosa", G(s, "diagAwal")) },
    }).ToArray();
    return Ok(new JsonObject { ["count"] = list.Length, ["list"] = new JsonArray(list) });
});
R("POST", "gruper/grouper/save", (a, b, raw) =>
{   // the body is the XML <request><noMR>…</noMR></request>, not JSON (not well-formed: HTTP 500); the grouper is
    // kept for the latest SEP of that medical record
    var noMR = System.Xml.Linq.XElement.Parse(raw).Element("noMR")?.Value.Trim() ?? "";
    var sep = seps.Values.Where(s => noMR != "" && G(s, "noMr") == noMR).MaxBy(s => G(s, "tglSep"));
    if (sep is null) return ("404", "SEP untuk No. RM tidak ditemukan", null); // HTTP 404: the code judges this reply by its status
    grouper.Add((noMR, sep["noSep"]));
    return Ok(sep["noSep"]);
});

var http = new HttpListener();
var port = args.Length > 0 ? args[0] : "18080";
http.Prefixes.Add($"http://127.0.0.1:{port}/");
http.Start();
Console.WriteLine($"vclaim stand-in on 127.0.0.1:{port}");
while (true)
{
    var c = http.GetContext();
    ThreadPool.QueueUserWorkItem(_ => Handle(c));
}

void Handle(HttpListenerContext c)
{
    int status = 200;
    (string code, string msg, JsonNode r) res;
    try
    {
        var q = c.Request;
        string body;
        using (var rd = new StreamReader(q.InputStream, Encoding.UTF8)) body = rd.ReadToEnd();
        var segs = q.RawUrl.Split('?')[0].Split('/', StringSplitOptions.RemoveEmptyEntries).Select(Uri.UnescapeDataString).ToArray();
        var hit = routes.Select(rt => (rt.f, m: Match(rt.method, rt.pattern, q.HttpMethod, segs))).FirstOrDefault(x => x.m != null);
        if (!Signed(q)) (status, res) = (401, ("401", "Signature tidak valid", null));
        else if (hit.m == null) (status, res) = (404, ("404", "Endpoint tidak dikenal", null));
        else lock (seps) res = hit.f(hit.m, body.TrimStart().StartsWith('{') ? JsonNode.Parse(body) : null, body);
        if (res.code == "404") status = 404;
    }
    catch (Exception e) { (status, res) = (500, ("500", e.Message.Replace('|', '/'), null)); }
    var bytes = Encoding.UTF8.GetBytes(new JsonObject { ["metaData"] = new JsonObject { ["code"] = res.code, ["message"] = res.msg }, ["response"] = res.r }.ToJsonString());
    c.Response.StatusCode = status;
    c.Response.ContentType = "application/json; charset=utf-8";
    c.Response.ContentLength64 = bytes.Length;
    c.Response.OutputStream.Write(bytes);
    c.Response.Close();
}

bool Signed(HttpListenerRequest q)
{
    string id = q.Headers["X-Cons-ID"], ts = q.Headers["X-Timestamp"], sig = q.Headers["X-Signature"];
    if (id != consId || !long.TryParse(ts, out var t) || Math.Abs(DateTimeOffset.UtcNow.ToUnixTimeSeconds() - t) > 300) return false;
    return sig == Convert.ToBase64String(HMACSHA256.HashData(Encoding.UTF8.GetBytes(secret), Encoding.UTF8.GetBytes(id + "&" + ts)));
}

static string[] Match(string method, string[] pattern, string m, string[] segs)
{
    if (method != m || pattern.Length != segs.Length) return null;
    var caps = new List<string>();
    for (int i = 0; i < segs.Length; i++)
        if (pattern[i] == "*") caps.Add(segs[i]);
        else if (!pattern[i].Equals(segs[i], StringComparison.OrdinalIgnoreCase)) return null;
    return caps.ToArray();
}

(string, string, JsonNode) Ok(JsonNode r) => ("200", "OK", r);
(string, string, JsonNode) No(string message) => ("201", message, null);
static string S(JsonNode n, string k) => n?[k]?.ToString() ?? "";
static string G(Dictionary<string, string> d, string k) => d.TryGetValue(k, out var v) ? v : "";
static bool SameText(string a, string b) => string.Equals(a, b, StringComparison.OrdinalIgnoreCase);
static bool Eq(JsonNode n, string k, string v) => SameText(S(n, k), v);

// The leaves of a request object by their own names (nested blocks flattened); poliTujuan and poli.tujuan are one field.
static Dictionary<string, string> Flat(JsonNode n, Dictionary<string, string> d = null)
{
    d ??= new();
    if (n is JsonObject o)
        foreach (var (k, v) in o)
            if (v is JsonObject) Flat(v, d);
            else d[k switch { "poliTujuan" => "tujuan", "noMR" => "noMr", _ => k }] = v?.ToString() ?? "";
    return d;
}

string Nm(string list, string kode) => data[list].AsArray().FirstOrDefault(x => S(x, "kode") == kode) is { } x ? S(x, "nama") : "";
JsonObject KN(string list, string kode) => new() { ["kode"] = kode, ["nama"] = Nm(list, kode) };
JsonArray Pick(string list, Func<JsonNode, bool> f) =>
    new(data[list].AsArray().Where(f).Select(x => (JsonNode)new JsonObject { ["kode"] = S(x, "kode"), ["nama"] = S(x, "nama") }).ToArray());
(string, string, JsonNode) Reply(string key, JsonArray items) => items.Count > 0 ? Ok(new JsonObject { [key] = items }) : No("Data tidak ditemukan");

JsonObject P(string key) => data["peserta"].AsArray().FirstOrDefault(p => Eq(p, "noKartu", key) || Eq(p, "nik", key))?.AsObject();

JsonObject PNew(JsonNode p, string at)
{
    string Age(DateTime d) { var b = DateTime.Parse(S(p, "tglLahir")); var y = d.Year - b.Year - (d.DayOfYear < b.DayOfYear ? 1 : 0); return $"{y} tahun"; }
    var o = p.DeepClone().AsObject();
    o["umur"] = new JsonObject { ["umurSaatPelayanan"] = Age(DateTime.TryParse(at, out var d) ? d : DateTime.Today), ["umurSekarang"] = Age(DateTime.Today) };
    return o;
}

JsonObject POld(JsonNode p)
{
    var o = new JsonObject();
    foreach (var k in new[] { "noKartu", "nama", "nik", "sex", "tglLahir", "tglCetakKartu", "tglTMT", "tglTAT", "pisa" }) o[k] = S(p, k);
    o["jenisPeserta"] = new JsonObject { ["kdJenisPeserta"] = S(p["jenisPeserta"], "kode"), ["nmJenisPeserta"] = S(p["jenisPeserta"], "keterangan") };
    o["kelasTanggungan"] = new JsonObject { ["kdKelas"] = S(p["hakKelas"], "kode"), ["nmKelas"] = S(p["hakKelas"], "keterangan") };
    o["provUmum"] = p["provUmum"].DeepClone();
    o["statusPeserta"] = p["statusPeserta"].DeepClone();
    return o;
}

JsonObject Ruj(JsonObject r) => new()
{
    ["noKunjungan"] = S(r, "noKunjungan"), ["tglKunjungan"] = S(r, "tglKunjungan"), ["keluhan"] = S(r, "keluhan"),
    ["diagnosa"] = KN("diagnosa", S(r, "diagnosa")), ["pelayanan"] = KN("pelayanan", S(r, "pelayanan")),
    ["peserta"] = PNew(P(S(r, "noKartu")), S(r, "tglKunjungan")), ["poliRujukan"] = KN("poli", S(r, "poliRujukan")),
    ["provPerujuk"] = KN("faskes", S(r, "provPerujuk")),
};
(string, string, JsonNode) OneRuj(Func<JsonObject, bool> f) =>
    rujukan.Where(f).MaxBy(r => S(r, "tglKunjungan")) is { } r ? Ok(new JsonObject { ["rujukan"] = Ruj(r) }) : No("Data rujukan tidak ditemukan");
(string, string, JsonNode) ListRuj(string faskes, string noKartu)
{
    var list = rujukan.Where(r => S(r, "faskes") == faskes && Eq(r, "noKartu", noKartu)).Select(r => (JsonNode)Ruj(r)).ToArray();
    return list.Length > 0 ? Ok(new JsonObject { ["rujukan"] = new JsonArray(list) }) : No("Data rujukan tidak ditemukan");
}
JsonObject Out(string no) => rujukan.FirstOrDefault(r => r["noSep"] != null && Eq(r, "noKunjungan", no));
JsonObject SetRuj(JsonObject r, Dictionary<string, string> t)
{
    foreach (var (k, v) in new[] { ("tglRujukan", "tglKunjungan"), ("ppkDirujuk", "ppkDirujuk"), ("jnsPelayanan", "pelayanan"), ("catatan", "keluhan"),
                                    ("diagRujukan", "diagnosa"), ("tipeRujukan", "tipeRujukan"), ("poliRujukan", "poliRujukan"), ("user", "user") })
        if (t.TryGetValue(k, out var x)) r[v] = x;
    return r;
}

// A SEP names a participant the service holds and, if any, a referral it holds.
string Invalid(Dictionary<string, string> t, bool create) =>
    create && P(G(t, "noKartu")) is null ? "Peserta tidak ditemukan"
    : G(t, "noRujukan") is var nr && nr != "" && !rujukan.Any(r => Eq(r, "noKunjungan", nr)) ? "No. Rujukan tidak ditemukan" : null;

(string, Dictionary<string, string>) NewSep(JsonNode b)
{
    var t = Flat(b?["request"]?["t_sep"]);
    if (Invalid(t, true) is { } err) return (err, null);
    t["noSep"] = $"{G(t, "ppkPelayanan")}{DateTime.Now:MMyy}V{++seq:D6}";
    return (null, seps[t["noSep"]] = t);
}

(string, string, JsonNode) ChangeSep(JsonNode b, string block)
{
    var t = Flat(b?["request"]?[block]);
    if (!seps.TryGetValue(G(t, "noSep"), out var s)) return No("No. SEP tidak ditemukan");
    if (Invalid(t, false) is { } err) return No(err);
    foreach (var (k, v) in t) if (k is not ("noSep" or "noKartu")) s[k] = v;
    return Ok(s["noSep"]);
}

JsonObject View(Dictionary<string, string> s)
{
    var p = P(s["noKartu"]);
    var ps = POld(p);
    ps["noMr"] = G(s, "noMr");
    ps["kelamin"] = S(p, "sex");
    ps["jnsPeserta"] = S(p["jenisPeserta"], "keterangan");
    ps["hakKelas"] = S(p["hakKelas"], "kode");
    ps["asuransi"] = S(p["cob"], "nmAsuransi");
    return new()
    {
        ["noSep"] = s["noSep"], ["tglSep"] = G(s, "tglSep"), ["jnsPelayanan"] = Nm("pelayanan", G(s, "jnsPelayanan")), ["kelasRawat"] = G(s, "klsRawat"),
        ["diagnosa"] = Nm("diagnosa", G(s, "diagAwal")), ["poli"] = G(s, "tujuan"), ["poliEksekutif"] = G(s, "eksekutif"),
        ["catatan"] = G(s, "catatan"), ["penjamin"] = G(s, "penjamin"), ["peserta"] = ps,
    };
}
