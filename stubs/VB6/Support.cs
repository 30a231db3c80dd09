// Stand-in for Microsoft.VisualBasic.Compatibility.VB6.Support (the VB6 compatibility library, not to be had here):
// only the helpers the project calls — twips/pixels, Format with VB6 patterns, list item text, array copy,
// fixed-length strings, and string/icon resources read from the program's Win32 resource table.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Reflection;
using System.Text;
using System.Windows.Forms;
using Microsoft.VisualBasic.CompilerServices;

namespace Microsoft.VisualBasic.Compatibility.VB6
{
    /// <summary>
    /// Converts between twips and pixels with the screen DPI, read once into static fields and left
    /// at 96 if it can't be read. Format turns strings that parse as dates or numbers into those
    /// values, rewrites VB6 date patterns into .NET custom patterns itself, and hands every other
    /// case to Strings.Format. The string, bitmap and icon loaders read the entry assembly's file
    /// from disk and walk its PE resource directory, taking the first language entry. They then
    /// rebuild a bitmap file header or an icon file around the raw resource bytes, and a missing
    /// resource throws InvalidOperationException.
    /// </summary>
    public enum LoadResConstants { ResBitmap = 0, ResIcon = 1, ResCursor = 2 }

    [StandardModule]
    public static class Support
    {
        static float dpiX, dpiY;

        static void Dpi()
        {
            if (dpiX > 0) return;
            dpiX = dpiY = 96f;
            try { using (var g = Graphics.FromHwnd(IntPtr.Zero)) { dpiX = g.DpiX; dpiY = g.DpiY; } } catch { }
        }

        public static double TwipsToPixelsX(double x) { Dpi(); return x * dpiX / 1440.0; }
        public static double TwipsToPixelsY(double y) { Dpi(); return y * dpiY / 1440.0; }
        public static double PixelsToTwipsX(double x) { Dpi(); return x * 1440.0 / dpiX; }
        public static double PixelsToTwipsY(double y) { Dpi(); return y * 1440.0 / dpiY; }

        /// <summary>VB6 Format: date patterns are read the VB6 way (letters in any case, m after h is minutes, n is minutes).</summary>
        public static string Format(object expression, string style = "")
        {
            if (expression == null || expression is DBNull) return "";
            object v = expression;
            if (v is string s)
            {
                if (s.Length == 0) return "";
                if (Information.IsDate(s)) v = Conversions.ToDate(s);
                else if (Information.IsNumeric(s)) v = Conversions.ToDouble(s);
                else return Strings.Format(s, style);
            }
            if (v is DateTime d && !string.IsNullOrEmpty(style)) return d.ToString(DatePattern(style), CultureInfo.CurrentCulture);
            return Strings.Format(v, style);
        }

        static string DatePattern(string p)
        {
            var sb = new StringBuilder();
            bool ampm = p.IndexOf("AM/PM", StringComparison.OrdinalIgnoreCase) >= 0;
            char lastKind = ' ';
            for (int i = 0; i < p.Length;)
            {
                char c = char.ToLowerInvariant(p[i]);
                int n = 1;
                while (i + n < p.Length && char.ToLowerInvariant(p[i + n]) == c) n++;
                if (ampm && string.Compare(p, i, "AM/PM", 0, 5, true) == 0) { sb.Append("tt"); i += 5; continue; }
                switch (c)
                {
                    case 'y': sb.Append(n <= 2 ? "yy" : "yyyy"); break;
                    case 'd': sb.Append(new string('d', Math.Min(n, 4))); break;
                    case 'h': sb.Append(new string(ampm ? 'h' : 'H', Math.Min(n, 2))); break;
                    case 'n': sb.Append(new string('m', Math.Min(n, 2))); break;
                    case 's': sb.Append(new string('s', Math.Min(n, 2))); break;
                    case 'm':
                        bool minute = n <= 2 && (lastKind == 'h' || NextKind(p, i + n) == 's');
                        sb.Append(new string(minute ? 'm' : 'M', Math.Min(n, 4))); break;
                    default:
                        for (int k = 0; k < n; k++) { if (char.IsLetter(p[i]) || p[i] == '\\' || p[i] == '%' || p[i] == '"' || p[i] == '\'') sb.Append('\\'); sb.Append(p[i]); }
                        i += n; continue;
                }
                lastKind = c == 'n' ? 'm' : c;
                i += n;
            }
            return sb.ToString();
        }

        static char NextKind(string p, int i)
        {
            for (; i < p.Length; i++) { char c = char.ToLowerInvariant(p[i]); if (char.IsLetter(c)) return c; }
            return ' ';
        }

        /// <summary>Text of item index of a ListBox or ComboBox.</summary>
        public static string GetItemString(Control list, int index)
        {
            // As VB6's List(i): an index past the last item gives "" (callers loop to ListCount).
            if (list is ListBox lb) return index < 0 || index >= lb.Items.Count ? "" : lb.GetItemText(lb.Items[index]);
            if (list is ComboBox cb) return index < 0 || index >= cb.Items.Count ? "" : cb.GetItemText(cb.Items[index]);
            throw new ArgumentException("GetItemString needs a ListBox or ComboBox", nameof(list));
        }

        public static Array CopyArray(Array src) => src == null ? null : (Array)src.Clone();

        public static string LoadResString(int id)
        {
            byte[] block = Win32Resource(6, id / 16 + 1);
            if (block != null)
            {
                int pos = 0;
                for (int k = 0; k < 16 && pos + 2 <= block.Length; k++)
                {
                    int len = BitConverter.ToUInt16(block, pos); pos += 2;
                    if (k == id % 16 && len > 0) return Encoding.Unicode.GetString(block, pos, len * 2);
                    pos += len * 2;
                }
            }
            throw NotFound(id);
        }

        /// <summary>Icon (ResIcon) or bitmap (ResBitmap) from the program's Win32 resources.</summary>
        public static object LoadResPicture(object id, LoadResConstants restype)
        {
            if (restype == LoadResConstants.ResBitmap)
            {
                byte[] dib = Win32Resource(2, id);
                if (dib == null) throw NotFound(id);
                int bits = BitConverter.ToInt32(dib, 0);
                int colors = BitConverter.ToInt32(dib, 32), bpp = BitConverter.ToUInt16(dib, 14);
                if (colors == 0 && bpp <= 8) colors = 1 << bpp;
                var ms = new MemoryStream();
                var w = new BinaryWriter(ms);
                w.Write((ushort)0x4D42); w.Write(14 + dib.Length); w.Write(0); w.Write(14 + bits + colors * 4); w.Write(dib);
                ms.Position = 0;
                return new Bitmap(ms);
            }
            byte[] group = Win32Resource(14, id);
            if (group == null) throw NotFound(id);
            int count = BitConverter.ToUInt16(group, 4);
            var images = new List<byte[]>();
            for (int k = 0; k < count; k++) images.Add(Win32Resource(3, (int)BitConverter.ToUInt16(group, 6 + k * 14 + 12)) ?? new byte[0]);
            var ico = new MemoryStream();
            var bw = new BinaryWriter(ico);
            bw.Write((ushort)0); bw.Write((ushort)1); bw.Write((ushort)count);
            int offset = 6 + 16 * count;
            for (int k = 0; k < count; k++)
            {
                bw.Write(group, 6 + k * 14, 8);
                bw.Write(images[k].Length); bw.Write(offset); offset += images[k].Length;
            }
            foreach (var img in images) bw.Write(img);
            ico.Position = 0;
            return new Icon(ico);
        }

        static Exception NotFound(object id) => new InvalidOperationException("Resource with identifier '" + id + "' not found");

        /// <summary>Reads one resource (type, name or id, first language) from the PE file of the running program.</summary>
        static byte[] Win32Resource(int type, object name)
        {
            var asm = Assembly.GetEntryAssembly();
            if (asm == null || string.IsNullOrEmpty(asm.Location)) return null;
            byte[] pe = File.ReadAllBytes(asm.Location);
            int peOff = BitConverter.ToInt32(pe, 0x3C);
            int sections = BitConverter.ToUInt16(pe, peOff + 6), optSize = BitConverter.ToUInt16(pe, peOff + 20);
            int opt = peOff + 24;
            int dirBase = opt + (BitConverter.ToUInt16(pe, opt) == 0x20B ? 112 : 96);
            int rsrcRva = BitConverter.ToInt32(pe, dirBase + 2 * 8);
            if (rsrcRva == 0) return null;
            int sec = opt + optSize;
            Func<int, int> fileOf = rva =>
            {
                for (int k = 0; k < sections; k++)
                {
                    int h = sec + k * 40, va = BitConverter.ToInt32(pe, h + 12), size = Math.Max(BitConverter.ToInt32(pe, h + 8), BitConverter.ToInt32(pe, h + 16));
                    if (rva >= va && rva < va + size) return rva - va + BitConverter.ToInt32(pe, h + 20);
                }
                return -1;
            };
            int root = fileOf(rsrcRva);
            if (root < 0) return null;
            int typeDir = Find(pe, root, root, type);
            if (typeDir < 0) return null;
            int nameDir = Find(pe, root, typeDir, name);
            if (nameDir < 0) return null;
            int langDir = nameDir;
            int e = BitConverter.ToInt32(pe, langDir + 16 + 4);
            if (e < 0) return null;
            int data = root + e;
            int at = fileOf(BitConverter.ToInt32(pe, data));
            var result = new byte[BitConverter.ToInt32(pe, data + 4)];
            Array.Copy(pe, at, result, 0, result.Length);
            return result;
        }

        static int Find(byte[] pe, int root, int dir, object key)
        {
            int named = BitConverter.ToUInt16(pe, dir + 12), ids = BitConverter.ToUInt16(pe, dir + 14);
            string text = key as string;
            int num = 0;
            if (text == null) num = Convert.ToInt32(key);
            else if (text.StartsWith("#") && int.TryParse(text.Substring(1), out num)) text = null;
            for (int k = 0; k < named + ids; k++)
            {
                int ent = dir + 16 + k * 8;
                uint nm = BitConverter.ToUInt32(pe, ent);
                bool match;
                if ((nm & 0x80000000) != 0)
                {
                    int so = root + (int)(nm & 0x7FFFFFFF);
                    string s = Encoding.Unicode.GetString(pe, so + 2, BitConverter.ToUInt16(pe, so) * 2);
                    match = text != null && string.Equals(s, text, StringComparison.OrdinalIgnoreCase);
                }
                else match = text == null && nm == (uint)num;
                uint off = BitConverter.ToUInt32(pe, ent + 4);
                if (match) return (off & 0x80000000) != 0 ? root + (int)(off & 0x7FFFFFFF) : -1;
            }
            return -1;
        }
    }

    /// <summary>A VB6 fixed-length string: Value always has the given length (padded with spaces, cut when longer).</summary>
    public class FixedLengthString
    {
        readonly int length;
        string value;
        public FixedLengthString(int maxChars) { length = maxChars; value = new string('\0', maxChars); }
        public string Value
        {
            get => value;
            set { string s = value ?? ""; this.value = s.Length >= length ? s.Substring(0, length) : s.PadRight(length); }
        }
        public override string ToString() => value;
    }
}
