// Stand-in for SQL Server: turns the T-SQL that the program itself sends into PostgreSQL
// statements, changing the text only as far as that needs. [name] becomes "name"; statements
// that T-SQL runs one after another without a semicolon are split; SET IDENTITY_INSERT, alone or
// behind an IF, is dropped; an ALTER VIEW / PROCEDURE / FUNCTION / TRIGGER script (a definition
// whose CREATE was turned into ALTER) becomes CREATE OR REPLACE. Other SQL is PostgreSQL's own.
using System.Text;
using System.Text.RegularExpressions;

namespace SqlServerStandIn;

static class TSql
{
    static readonly HashSet<string> Starters = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "SELECT", "INSERT", "UPDATE", "DELETE", "SET", "CREATE", "ALTER", "DROP", "TRUNCATE", "DO", "CALL", "IF" };
    static readonly HashSet<string> BeforeQuery = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "UNION", "ALL", "EXCEPT", "INTERSECT", "AS" };
    static readonly HashSet<string> Enclosing = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        { "WITH", "EXPLAIN" };
    /// <summary>
    /// Statements matching this are dropped in Rewrite, so the identity setting never takes effect
    /// here. In SQL Server, SET IDENTITY_INSERT ON lets inserts give explicit values for an
    /// identity column.
    /// </summary>
    static readonly Regex IdentityInsert = new Regex(@"^(IF\b.*\s)?SET\s+IDENTITY_INSERT\b", RegexOptions.IgnoreCase);
    static readonly Regex Alter = new Regex(@"^ALTER\s+(OR\s+REPLACE\s+)?(VIEW|PROCEDURE|PROC|FUNCTION|TRIGGER)\b", RegexOptions.IgnoreCase);
    static readonly Regex Leading = new Regex(@"^(\s+|--[^\n]*(\n|$)|/\*.*?\*/)*", RegexOptions.Singleline);

    /// <summary>
    /// SQL Server runs a whole batch as one request, but here the batch is cut into statements that
    /// are run one by one. The text is passed on unchanged apart from the rewrites in this class,
    /// so other T-SQL syntax reaches PostgreSQL as it stands.
    /// </summary>
    public static List<string> ToPostgres(string batch)
    {
        var statements = new List<string>();
        var cur = new StringBuilder();
        var words = new List<string>();   // words at depth 0 of the current statement
        int depth = 0, i = 0;
        bool lineStart = true;

        void Finish()
        {
            string s = Rewrite(cur.ToString().Trim());
            if (s != "") statements.Add(s);
            cur.Clear();
            words.Clear();
            depth = 0;
        }

        while (i < batch.Length)
        {
            char c = batch[i];
            if (c == '\'' || c == '"')
            {
                int end = i + 1;
                while (end < batch.Length && !(batch[end] == c && (end + 1 >= batch.Length || batch[end + 1] != c))) end += batch[end] == c ? 2 : 1;
                end = Math.Min(end + 1, batch.Length);
                cur.Append(batch, i, end - i);
                i = end;
            }
            else if (c == '-' && i + 1 < batch.Length && batch[i + 1] == '-')
            {
                int end = batch.IndexOf('\n', i);
                end = end < 0 ? batch.Length : end;
                cur.Append(batch, i, end - i);
                i = end;
            }
            else if (c == '/' && i + 1 < batch.Length && batch[i + 1] == '*')
            {
                int end = batch.IndexOf("*/", i + 2, StringComparison.Ordinal);
                end = end < 0 ? batch.Length : end + 2;
                cur.Append(batch, i, end - i);
                i = end;
            }
            else if (c == '$' && Regex.Match(batch.Substring(i), @"^\$[A-Za-z_]*\$") is Match tag && tag.Success
                     && (i == 0 || !char.IsLetterOrDigit(batch[i - 1])))
            {
                int end = batch.IndexOf(tag.Value, i + tag.Length, StringComparison.Ordinal);
                end = end < 0 ? batch.Length : end + tag.Length;
                cur.Append(batch, i, end - i);
                i = end;
                lineStart = false;
            }
            else if (c == '[' && (cur.Length == 0 || !(char.IsLetterOrDigit(cur[cur.Length - 1]) || "_)]\"".IndexOf(cur[cur.Length - 1]) >= 0)))
            {
                var name = new StringBuilder();
                i++;
                while (i < batch.Length && !(batch[i] == ']' && (i + 1 >= batch.Length || batch[i + 1] != ']')))
                {
                    if (batch[i] == ']') i++;
                    name.Append(batch[i] == '"' ? "\"\"" : batch[i].ToString());
                    i++;
                }
                i++;
                cur.Append('"').Append(name).Append('"');
                lineStart = false;
            }
            else if (char.IsLetter(c) || c == '_')
            {
                int end = i;
                while (end < batch.Length && (char.IsLetterOrDigit(batch[end]) || batch[end] == '_' || batch[end] == '$')) end++;
                string word = batch.Substring(i, end - i);
                if (depth == 0 && lineStart && words.Count > 0 && StartsStatement(word, words)) Finish();
                if (depth == 0) words.Add(word);
                cur.Append(word);
                i = end;
                lineStart = false;
            }
            else if (c == ';' && depth == 0)
            {
                Finish();
                i++;
            }
            else
            {
                if (c == '(') depth++;
                if (c == ')' && depth > 0) depth--;
                if (c == '\n') lineStart = true;
                else if (!char.IsWhiteSpace(c)) lineStart = false;
                if (depth == 0 && !char.IsWhiteSpace(c) && c != ')') words.Add(c.ToString());
                cur.Append(c);
                i++;
            }
        }
        Finish();
        return statements;
    }

    static bool StartsStatement(string word, List<string> words)
    {
        if (!Starters.Contains(word)) return false;
        string first = words[0], previous = words[words.Count - 1];
        switch (word.ToUpperInvariant())
        {
            case "SET":
                return !Has(words, "UPDATE");
            case "SELECT":
                return !BeforeQuery.Contains(previous) && !Enclosing.Contains(first)
                       && !(first.Equals("INSERT", StringComparison.OrdinalIgnoreCase) && !Has(words, "VALUES"));
            case "INSERT":
            case "UPDATE":
            case "DELETE":
                // A trigger or rule names the events it fires on: CREATE TRIGGER t AFTER INSERT ...
                return !Enclosing.Contains(first) && !(Has(words, "TRIGGER") && !Has(words, "EXECUTE")) && !Has(words, "RULE");
            case "DO":
                return !Has(words, "CONFLICT") && !Has(words, "RULE");
            case "IF":
                // Not the IF [NOT] EXISTS of a DDL statement.
                return !Has(words, "CREATE") && !Has(words, "DROP") && !Has(words, "ALTER");
            default:
                return true;
        }
    }

    static bool Has(List<string> words, string word) => words.Any(w => w.Equals(word, StringComparison.OrdinalIgnoreCase));

    static string Rewrite(string statement)
    {
        string lead = Leading.Match(statement).Value;
        string body = statement.Substring(lead.Length);
        if (body == "" || IdentityInsert.IsMatch(body)) return "";
        Match m = Alter.Match(body);
        if (!m.Success) return statement;
        string kind = m.Groups[2].Value.ToUpperInvariant();
        bool script = m.Groups[1].Success
            || (kind == "VIEW" && Regex.IsMatch(body, @"\bAS\b", RegexOptions.IgnoreCase))
            || ((kind == "FUNCTION" || kind.StartsWith("PROC")) && Regex.IsMatch(body, @"\b(AS|RETURNS|LANGUAGE)\b", RegexOptions.IgnoreCase))
            || (kind == "TRIGGER" && Regex.IsMatch(body, @"\bEXECUTE\b", RegexOptions.IgnoreCase));
        if (!script) return statement;
        // CREATE OR REPLACE also creates an object that does not exist yet, whereas SQL Server's
        // ALTER VIEW, PROCEDURE, FUNCTION or TRIGGER fails on a missing object.
        return lead + "CREATE OR REPLACE " + (kind == "PROC" ? "PROCEDURE" : kind) + body.Substring(m.Length);
    }
}
