/*
 * Reads header and BOM data from a file through CAXAINFOLib's EBInfoClass and rewrites it as two
 * line-based text files in code page 936 at fixed paths on drive C. CatchProc first collects all
 * raw strings and closes the source file. It then writes the header file and, after that, the BOM
 * file, reusing one writer variable and the cursors x, i and j. In both raw strings '&' separates
 * records and '^' separates fields. An '&' right after '%' is not split on, and "%x" becomes a
 * multiplication sign.
 */
using System;
using System.Text;
using System.IO;
using CAXAINFOLib;

namespace Selleno.DraveLio.PLL.Product2
{
    public sealed class CaxaCatchFile
    {

        public static void CatchProc(string fileName)
        {
            EBInfoClass eb = new EBInfoClass();
            string bomTempFileName = "C:\\bomTemp.txt";

            int headCount = 0;
            int bomrCount = 0;
            int bomHeadCount = 0;

            string head = "";
            string bom = "";
            string bomHead = "";
            string cFileName = fileName;
            // Called with the source file and a fixed temp path before OpenFile; nothing here
            // reads its result.
            eb.GetHeaderAndBomInfo(fileName, bomTempFileName);
            eb.OpenFile(cFileName);
            eb.GetHeaderInfo(out headCount, out head);
            // Without BOM info bomrCount stays 0 and bom stays empty, so the BOM file is created
            // but left empty by the return below.
            if (eb.CheckBomInfo() == true)
            {
                eb.GetBomInfo(out bomrCount, out bom);
                eb.GetBomHeaderInfo(out bomHeadCount, out bomHead);
            }
            eb.CloseFile();

            string tleFileName = "C:\\title123.tle";
            // The writer opens in append mode, so an old file must be deleted or new lines would
            // follow its content.
            if (File.Exists(tleFileName))
            {
                File.Delete(tleFileName);
            }

            int i, j;
            int x = 0;
            string headItem;

            StreamWriter SW = new StreamWriter(tleFileName, true, Encoding.GetEncoding(936));
            try
            {
                head = head.Replace("%x", "× ");
                SW.WriteLine(cFileName);
                SW.WriteLine("headb");
                SW.WriteLine(headCount.ToString());
                // Each record is "key^value" and becomes two lines; records without '^' are
                // dropped. Example: "A^1&B^2" gives A, 1, B, 2.
                while (head.IndexOf("&", x) != -1)
                {
                    j = head.IndexOf("&", x);
                    // A '%&' pair is stepped over and stays inside the item text unchanged.
                    while ((j != -1) && (head[j - 1].Equals('%')))
                    {
                        j = head.IndexOf("&", j + 1);
                    }
                    if (j == -1)
                    {
                        break;
                    }
                    headItem = head.Substring(x, j - x);
                    x = j + 1;
                    if (headItem.IndexOf("^") != -1)
                    {
                        SW.WriteLine(headItem.Substring(0, headItem.IndexOf("^")));
                        SW.WriteLine(headItem.Substring(headItem.IndexOf("^") + 1));

                    }
                }
                // Handles the text after the last split '&'. If head ends with '&', the tail is
                // empty and writes nothing.
                if (x <= head.Length)
                {
                    headItem = head.Substring(x);
                    if (headItem.IndexOf("^") != -1)
                    {
                        SW.WriteLine(headItem.Substring(0, headItem.IndexOf("^")));
                        SW.WriteLine(headItem.Substring(headItem.IndexOf("^") + 1));

                    }
                }

                SW.Flush();
                SW.Close();
                string bomFileName = "C:\\bom123.bom";

                i = 0;
                x = 0;

                if (File.Exists(bomFileName))
                {
                    File.Delete(bomFileName);
                }
                SW = new StreamWriter(bomFileName, true, Encoding.GetEncoding(936));
                // This return still runs the finally block, which closes the empty BOM file.
                if (bomrCount == 0)
                {
                    return;
                }


                SW.WriteLine(bomHeadCount.ToString());
                // Every '^'-separated piece of the BOM header becomes its own line.
                while (bomHead.IndexOf("^", x) != -1)
                {
                    i = bomHead.IndexOf("^", x);
                    headItem = bomHead.Substring(x, i - x);
                    x = i + 1;
                    SW.WriteLine(headItem);
                }
                // The tail is written even when empty, so an empty bomHead yields one blank line.
                if (x <= bomHead.Length)
                    SW.WriteLine(bomHead.Substring(x));

                #region bom文件输出

                SW.WriteLine(cFileName);

                i = 0;
                x = 0;
                j = 0;
                int y = 0;
                int k = 1;
                string OneItem;


                SW.WriteLine(bomrCount.ToString());
                bom = bom.Replace("%x", "× ");

                while (bom.IndexOf("&", x) != -1)
                {

                    i = bom.IndexOf("&", x);

                    while ((i != -1) && (bom[i - 1].Equals('%')))
                    {
                        i = bom.IndexOf("&", i + 1);
                    }

                    if (i == -1)
                    {
                        break;
                    }
                    // Each row is preceded by a marker "---->k", numbered from 1, followed by its
                    // fields on separate lines. Example: "a^b&c" gives "---->1", a, b, "---->2",
                    // c.
                    SW.WriteLine("---->" + k.ToString());

                    OneItem = bom.Substring(x, i - x);

                    j = 0; y = 0;

                    while (OneItem.IndexOf("^", y) != -1)
                    {
                        j = OneItem.IndexOf("^", y);
                        string itemStr = OneItem.Substring(y, j - y);
                        SW.WriteLine(itemStr);
                        y = j + 1;
                    }
                    if (y <= OneItem.Length)
                        SW.WriteLine(OneItem.Substring(y));
                    x = i + 1;
                    k = k + 1;
                }

                // The last row is always written, so a bom ending in '&' yields a final marker
                // with one blank line.
                SW.WriteLine("---->" + k.ToString());

                j = 0; y = 0;

                OneItem = bom.Substring(x);
                while (OneItem.IndexOf("^", y) != -1)
                {
                    j = OneItem.IndexOf("^", y);
                    string itemStr = OneItem.Substring(y, j - y);
                    SW.WriteLine(itemStr);
                    y = j + 1;
                }
                if (y <= OneItem.Length)
                    SW.WriteLine(OneItem.Substring(y));

                #endregion
            }
            finally
            {
                SW.Flush();
                SW.Close();
            }
        }
    }

}
