/*
 * Registers three one-argument scalar SQL functions, lower, upper and plaintext, with SQLite
 * through the SQLiteFunction attribute, so queries can call them by name. Each returns null for a
 * missing, null or DBNull argument; otherwise it turns the argument into a string with the
 * invariant culture before working on it. ToLower and ToUpper have no culture argument, so their
 * case rules follow the current culture.
 */
using System;
using System.Data.SQLite;
using System.Globalization;
using System.Net;
using System.Text.RegularExpressions;

namespace RSSReader.DataBase
{
    [SQLiteFunction (Name = "lower", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class LowerFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null || args[0] is DBNull) 
            {
                return null;
            }
            return Convert.ToString (args[0], CultureInfo.InvariantCulture).ToLower ();
        }
    }
    [SQLiteFunction (Name = "upper", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class UpperFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null || args[0] is DBNull) 
            {
                return null;
            }
            return Convert.ToString (args[0], CultureInfo.InvariantCulture).ToUpper ();
        }
    }
    /// <summary>The text of HTML without its markup: no tags (whose quoted values may hold angle brackets), entities decoded.</summary>
    [SQLiteFunction (Name = "plaintext", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class PlainTextFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null || args[0] is DBNull) 
            {
                return null;
            }
            // A tag is '<', then any run of double-quoted strings, single-quoted strings or other
            // characters, then '>', so "<b title='x>y'>" is one match and becomes a space. An
            // entity's trailing semicolons are trimmed and one is added back, so "&amp" decodes
            // like "&amp;". Non-breaking spaces become plain spaces. For example, "a&nbsp;<b
            // title='x>y'>b</b>" gives "a  b ".
            return Regex.Replace (Convert.ToString (args[0], CultureInfo.InvariantCulture), "<(\"[^\"]*\"|'[^']*'|[^'\">])*>|&#?\\w+;?",
                m => m.Value.StartsWith ("<") ? " " : WebUtility.HtmlDecode (m.Value.TrimEnd (';') + ";").Replace ('\u00a0', ' '));
        }
    }

}
