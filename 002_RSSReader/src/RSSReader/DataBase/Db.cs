using System;
using System.Data.SQLite;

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

}
