/*
 * Reads a Protel09 binary schematic as raw bytes and extracts its text records, then turns single
 * records into typed objects. binToArr scans the file for length-prefixed, zero-terminated strings
 * that begin with "|RECORD=" and returns them in file order. A caller can pass each string to
 * ProtelRecord, which splits the KEY=VALUE pairs and classifies the record. For line records,
 * toLine then splits the record into segments.
 */
using System;
using System.Collections;
using System.Drawing;
using System.IO;
using System.Text;

namespace BasicProtel09API
{
    /// <summary>
    /// 标题栏中的一个项目：项目名和它所在的格子（左下角、右上角）；定位文本也用此类
    /// </summary>
    public class ImpModItem
    {
        public string strName;
        public Point pLeftBottom;
        public Point pRightTop;
    }

    /// <summary>
    /// 解析Protel09（Altium Designer）二进制原理图：取出其中的记录串 "|RECORD=n|KEY=VALUE|..."
    /// </summary>
    public class ParseProtel09BinFile
    {
        /// <summary>
        /// 读出文件中的全部记录。每条记录前是4字节的长度（低3字节）和类型（高字节，0为文本记录），以\0结尾
        /// </summary>
        public bool binToArr(string strFilePath, out ArrayList pRecordsArr, out StringBuilder sbMsg)
        {
            pRecordsArr = new ArrayList();
            sbMsg = new StringBuilder();
            if (!File.Exists(strFilePath))
            {
                sbMsg.Append("原理图文件不存在，请检查文件路径");
                return false;
            }
            byte[] data = File.ReadAllBytes(strFilePath);
            byte[] mark = Encoding.ASCII.GetBytes("|RECORD=");
            // Every byte offset is tried as a possible header; the file's structure is not walked.
            // The bound keeps the four header bytes plus the eight marker bytes inside the array.
            for (int i = 0; i + 4 + mark.Length <= data.Length; i++)
            {
                int len = data[i] | (data[i + 1] << 8) | (data[i + 2] << 16);
                // The checks run in this order so that no index leaves the array: type byte zero,
                // length longer than the marker, record fits in the file, then the terminator and
                // the marker. Any failed check moves the scan on by one byte.
                if (data[i + 3] != 0 || len <= mark.Length || i + 4 + len > data.Length || data[i + 4 + len - 1] != 0 || !startsWith(data, i + 4, mark))
                {
                    continue;
                }
                // len-1 drops the terminating zero. The bytes are decoded with the system default
                // code page.
                pRecordsArr.Add(Encoding.Default.GetString(data, i + 4, len - 1));
                // Together with the loop's own i++, this lands just past the record. For example,
                // a header at 10 with len 20 puts the terminator at 33, and the next scan starts
                // at 34.
                i += 3 + len;
            }
            // An existing file with no matching record at all is reported as the wrong format.
            if (pRecordsArr.Count == 0)
            {
                sbMsg.Append("您所选择的文件不是Protel09的二进制原理图文件");
                return false;
            }
            return true;
        }

        private static bool startsWith(byte[] data, int pos, byte[] mark)
        {
            for (int j = 0; j < mark.Length; j++)
            {
                if (data[pos + j] != mark[j]) return false;
            }
            return true;
        }
    }

    /// <summary>
    /// 一条原理图记录。iType：1 文本（Label），3 参数文本（Parameter），2 线（Line、Polyline），0 其他
    /// </summary>
    public class ProtelRecord
    {
        public int iType;
        public string strText;
        public Point pLocation;
        public Point pStart;
        public Point pEnd;
        private Hashtable htParas = new Hashtable();

        public ProtelRecord(string strRecord)
        {
            foreach (string pair in strRecord.Split('|'))
            {
                int eq = pair.IndexOf('=');
                // Keys are upper-cased so that lookups such as LOCATION.X match any case. Pieces
                // without '=', or with an empty key, are skipped, and a repeated key keeps its
                // last value.
                if (eq > 0) htParas[pair.Substring(0, eq).ToUpper()] = pair.Substring(eq + 1);
            }
            // Any RECORD value other than 4, 41, 6 and 13, including a missing one, leaves iType
            // at 0.
            switch (getValue("RECORD"))
            {
                case 4: iType = 1; break;
                case 41: iType = 3; break;
                case 6:
                case 13: iType = 2; break;
            }
            // strText is null when the record has no TEXT pair.
            strText = htParas["TEXT"] as string;
            pLocation = new Point(getValue("LOCATION.X"), getValue("LOCATION.Y"));
        }

        /// <summary>
        /// Builds a segment-only record; pLocation stays at (0,0).
        /// </summary>
        private ProtelRecord(Point start, Point end)
        {
            iType = 2;
            pStart = start;
            pEnd = end;
        }

        /// <summary>
        /// 线记录拆成线段：Line 从 LOCATION 到 CORNER；Polyline 依次连接 X1,Y1 … Xn,Yn
        /// </summary>
        public ArrayList toLine()
        {
            ArrayList lst = new ArrayList();
            // RECORD 13 adds one segment from LOCATION to CORNER before any numbered points.
            if (getValue("RECORD") == 13)
            {
                lst.Add(new ProtelRecord(pLocation, new Point(getValue("CORNER.X"), getValue("CORNER.Y"))));
            }
            // LOCATIONCOUNT 3 gives two segments, X1,Y1→X2,Y2 and X2,Y2→X3,Y3. A count of 0 or 1,
            // or no count at all, gives none.
            for (int i = 2; i <= getValue("LOCATIONCOUNT"); i++)
            {
                lst.Add(new ProtelRecord(new Point(getValue("X" + (i - 1)), getValue("Y" + (i - 1))), new Point(getValue("X" + i), getValue("Y" + i))));
            }
            return lst;
        }

        private int getValue(string key)
        {
            int v;
            // Missing keys and non-numeric values both read as 0, so absent coordinates fall back
            // to the origin.
            return int.TryParse(htParas[key] as string, out v) ? v : 0;
        }
    }
}
