using System;
using System.Data.SQLite;
using System.Net;
using System.Text.RegularExpressions;

namespace RSSReader.DataBase
{
    [SQLiteFunction (Name = "lower", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class LowerFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null) 
            {
                return null;
            }
            return ((String) args[0]).ToLower ();
        }
    }
    [SQLiteFunction (Name = "upper", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class UpperFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null) 
            {
                return null;
            }
            return ((String) args[0]).ToUpper ();
        }
    }
    /// <summary>The text of HTML without its markup: no tags (whose quoted values may hold angle brackets), entities decoded.</summary>
    [SQLiteFunction (Name = "plaintext", Arguments = 1, FuncType = FunctionType.Scalar)]
    public class PlainTextFunction : SQLiteFunction
    {
        public override Object Invoke (Object[] args)
        {
            if (args.Length == 0 || args[0] == null) 
            {
                return null;
            }
            return Regex.Replace ((String) args[0], "<(\"[^\"]*\"|'[^']*'|[^'\">])*>|&#?\\w+;?",
                m => m.Value.StartsWith ("<") ? " " : WebUtility.HtmlDecode (m.Value.TrimEnd (';') + ";").Replace ('\u00a0', ' '));
        }
    }

}
