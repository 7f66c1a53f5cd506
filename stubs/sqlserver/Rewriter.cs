// T-SQL text to PostgreSQL: a short list of rewrite rules, applied in order outside string literals.
// Add a rule only when the project's own SQL needs it; helpers the rules call live in schema/00-base.sql.
using System.Text.RegularExpressions;

static class Rewriter
{
    static Func<string, string> Rule(string pattern, MatchEvaluator to)
    {
        var re = new Regex(pattern, RegexOptions.IgnoreCase | RegexOptions.CultureInvariant);
        return s => re.Replace(s, to);
    }

    static readonly Func<string, string>[] Rules =
    {
        // [name] -> name; a bracketed name that is not a plain word keeps its spelling in double quotes
        Rule(@"\[([^\]]*)\]", m => Regex.IsMatch(m.Groups[1].Value, @"^\w+$") ? m.Groups[1].Value : "\"" + m.Groups[1].Value + "\""),
        Rule(@"\bdbo\.", m => ""),
        // @Param -> @param: the stand-in names its parameters in lower case (names compare case-insensitively)
        Rule(@"(?<![@\w])@(\w+)", m => "@" + m.Groups[1].Value.ToLowerInvariant()),
        Rule(@"\bISNULL\s*\(", m => "COALESCE("),
        Rule(@"\bGETDATE\s*\(\s*\)", m => "LOCALTIMESTAMP"),
        // CONVERT(VARCHAR[(n)], x, style) -> tsql_convert_varchar(x, style)
        Rule(@"\bCONVERT\s*\(\s*N?VARCHAR\s*(\(\s*\d+\s*\))?\s*,", m => "tsql_convert_varchar("),
        // alias = CASE ... END in a select list -> CASE ... END AS alias
        Rule(@"(?<=(?:,|\bSELECT)\s*)(\w+)\s*=\s*(CASE\b[\s\S]*?\bEND\b)", m => m.Groups[2].Value + " AS " + m.Groups[1].Value),
        Top,
    };

    static readonly Regex TopRe = new(@"\bTOP\s*\(?\s*(\d+)\s*\)?\s*", RegexOptions.IgnoreCase);

    // SELECT TOP n ... -> SELECT ... LIMIT n, the LIMIT placed at the end of the query TOP stands in
    // (before the parenthesis closing its sub-query, a ';', or the end of the text)
    static string Top(string s)
    {
        for (Match m; (m = TopRe.Match(s)).Success;)
        {
            int i = m.Index + m.Length, depth = 0;
            for (; i < s.Length; i++)
                if (s[i] == '(') depth++;
                else if ((s[i] == ')' && depth-- == 0) || (s[i] == ';' && depth == 0)) break;
            s = s[..m.Index] + s[(m.Index + m.Length)..i].TrimEnd() + " LIMIT " + m.Groups[1].Value + s[i..];
        }
        return s;
    }

    public static string Apply(string sql)
    {
        var lits = new List<string>();
        var s = Regex.Replace(sql, "'(?:[^']|'')*'", m => { lits.Add(m.Value); return "\u0001" + (lits.Count - 1) + "\u0001"; });
        foreach (var rule in Rules) s = rule(s);
        return Regex.Replace(s, "\u0001(\\d+)\u0001", m => lits[int.Parse(m.Groups[1].Value)]);
    }
}
