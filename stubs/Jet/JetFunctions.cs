// Stands in for the Access (VBA) functions that the code's SQL calls and SQLite lacks; iif, instr, trim, ltrim,
// rtrim and replace are SQLite's own. Each takes Jet's meaning: a Null argument gives Null, except in isnull and
// isnumeric. Dates are text "yyyy-MM-dd HH:mm:ss", the form DelCommFunc.DatNow writes.
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Mono.Data.Sqlite;

namespace Jet
{
    internal static class JetFunctions
    {
        internal const string DateFormat = "yyyy-MM-dd HH:mm:ss";

        internal static void Register()
        {
            foreach (Type t in typeof(JetFunctions).GetNestedTypes(System.Reflection.BindingFlags.NonPublic))
                SqliteFunction.RegisterFunction(t);
        }

        private static bool IsNull(object v) { return v == null || v is DBNull; }

        private static string Text(object v) { return Conversions.ToString(v); }

        [SqliteFunction(Name = "ucase", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class UCase : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Text(a[0]).ToUpperInvariant(); } }

        [SqliteFunction(Name = "lcase", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class LCase : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Text(a[0]).ToLowerInvariant(); } }

        [SqliteFunction(Name = "now", Arguments = 0, FuncType = FunctionType.Scalar)]
        private sealed class Now : SqliteFunction
        { public override object Invoke(object[] a) { return DateTime.Now.ToString(DateFormat); } }

        /// <summary>
        /// Answers 1 for true and 0 for false, as isnumeric below also does, while Access's IsNull
        /// and IsNumeric give -1 for True.
        /// </summary>
        [SqliteFunction(Name = "jet_isnull", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class JetIsNull : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? 1L : 0L; } }

        [SqliteFunction(Name = "isnumeric", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class IsNumeric : SqliteFunction
        { public override object Invoke(object[] a) { return !IsNull(a[0]) && Information.IsNumeric(a[0]) ? 1L : 0L; } }

        [SqliteFunction(Name = "val", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class Val : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : (object)Conversion.Val(Text(a[0])); } }

        [SqliteFunction(Name = "str", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class Str : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Conversion.Str(a[0]); } }

        [SqliteFunction(Name = "cstr", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class CStr : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Text(a[0]); } }

        /// <summary>
        /// Converts to a 32-bit integer, so values past 32767 pass here, while Access's CInt
        /// overflows outside -32768 to 32767.
        /// </summary>
        [SqliteFunction(Name = "cint", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class CInt : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : (object)(long)Conversions.ToInteger(a[0]); } }

        [SqliteFunction(Name = "int", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class Int : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : (object)Math.Floor(Conversions.ToDouble(a[0])); } }

        [SqliteFunction(Name = "cdate", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class CDate : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Conversions.ToDate(a[0]).ToString(DateFormat); } }

        [SqliteFunction(Name = "len", Arguments = 1, FuncType = FunctionType.Scalar)]
        private sealed class Len : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : (object)(long)Text(a[0]).Length; } }

        [SqliteFunction(Name = "jet_left", Arguments = 2, FuncType = FunctionType.Scalar)]
        private sealed class JetLeft : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Strings.Left(Text(a[0]), Conversions.ToInteger(a[1])); } }

        [SqliteFunction(Name = "jet_right", Arguments = 2, FuncType = FunctionType.Scalar)]
        private sealed class JetRight : SqliteFunction
        { public override object Invoke(object[] a) { return IsNull(a[0]) ? null : Strings.Right(Text(a[0]), Conversions.ToInteger(a[1])); } }
    }
}
