// Stands in for the T-SQL dialect of ACT!'s SQL Server instance ACT7: rewrites the few constructs of AltaLin's SQL that
// SQLite does not take. Everything else (dbo.TABLE.COLUMN through the database attached as "dbo", [alias],
// SUBSTRING, ROW_NUMBER() OVER, UNION, joins) runs as written.
//  - LIKE 'CUST[_]%'                                    -> LIKE 'CUST\_%' ESCAPE '\'
//  - (SELECT x AS [text()] FROM ... ORDER BY o FOR XML PATH(''))   -> (SELECT group_concat(x, '' ORDER BY o) FROM ...)
//  - string + string (a string literal on one side)      -> ||
using System.Text;
using System.Text.RegularExpressions;

namespace ACTDatabaseServer;

static class SqlTranslator
{
    static readonly Regex LikeBrackets = new(@"LIKE\s+'([^']*\[[_%]\][^']*)'", RegexOptions.IgnoreCase);
    static readonly Regex ForXmlPath = new(@"\s*FOR\s+XML\s+PATH\s*\(\s*''\s*\)\s*\)", RegexOptions.IgnoreCase);
    static readonly Regex TextColumn = new(@"^\s*SELECT\s+(.*?)\s+AS\s+\[text\(\)\]\s+(FROM\s.*)$", RegexOptions.IgnoreCase | RegexOptions.Singleline);
    static readonly Regex OrderBy = new(@"\bORDER\s+BY\b", RegexOptions.IgnoreCase);

    public static string Translate(string sql)
    {
        for (var m = ForXmlPath.Match(sql); m.Success; m = ForXmlPath.Match(sql))
        {
            int open = m.Index - 1;
            for (int depth = 0; open >= 0 && !(sql[open] == '(' && depth == 0); open--)
                depth += sql[open] == ')' ? 1 : sql[open] == '(' ? -1 : 0;
            var select = TextColumn.Match(sql.Substring(open + 1, m.Index - open - 1));
            if (open < 0 || !select.Success) break;
            string rest = select.Groups[2].Value, order = "";
            var last = OrderBy.Matches(rest).LastOrDefault(o => rest[..o.Index].Count(c => c == '(') == rest[..o.Index].Count(c => c == ')'));
            if (last != null) { order = " " + rest[last.Index..]; rest = rest[..last.Index]; }
            sql = sql[..open] + $"(SELECT group_concat({select.Groups[1].Value}, ''{order}) {rest})" + sql[(m.Index + m.Length)..];
        }
        sql = LikeBrackets.Replace(sql, m => "LIKE '" + m.Groups[1].Value.Replace("[_]", "\\_").Replace("[%]", "\\%") + "' ESCAPE '\\'");
        return ConcatStrings(sql);
    }

    // T-SQL joins strings with +; where a string literal stands on either side of a + it becomes ||.
    static string ConcatStrings(string sql)
    {
        var result = new StringBuilder(sql.Length);
        bool quoted = false;
        for (int i = 0; i < sql.Length; i++)
        {
            char c = sql[i];
            if (c == '\'') quoted = !quoted;
            if (c == '+' && !quoted)
            {
                string before = result.ToString().TrimEnd(), after = sql[(i + 1)..].TrimStart();
                if (before.EndsWith('\'') || after.StartsWith('\'')) { result.Append("||"); continue; }
            }
            result.Append(c);
        }
        return result.ToString();
    }
}
