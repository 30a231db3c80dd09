/*
 * Finds a schematic's title block and reads its cell texts and parts list into a CatchItem. Both
 * Process2D overloads feed process. The first gives a locator text and the title block size: the
 * locator is snapped to the nearest lines, and the block origin is derived from them. The second
 * uses the identifier text's own position as the origin and skips both the snapping and the size
 * check. Texts and horizontal/vertical lines come from ParseProtel99BinFile, and parts-list rows
 * come from its getCom2Desc.
 */
using System;
using System.Collections;
using System.Drawing;
using Selleno.DraveLio.PLL.Product2;

namespace BasicProtel99API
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
    /// 从Protel99SE二进制原理图中提取标题栏和明细表，结果放在CatchItem中
    /// </summary>
    public class ImpProtel99Sch
    {
        /// <summary>
        /// 按定位文本找到标题栏：定位文本向左下靠到最近的标题栏线上，再按tbSize框出标题栏
        /// </summary>
        public CatchItem Process2D(string strFilePath, Size tbSize, ImpModItem locTxtInfo, ArrayList lstTBItems, ArrayList lstPartNumberInfo,
            ArrayList lstCustURSInfo, string mergeAttr, string countAttr, out string strErr)
        {
            return process(strFilePath, locTxtInfo.strName, locTxtInfo.pLeftBottom, tbSize, lstTBItems, lstCustURSInfo, countAttr, out strErr);
        }

        /// <summary>
        /// 按标题栏块标识文本找到标题栏：项目坐标相对于该文本的位置
        /// </summary>
        public CatchItem Process2D(string strFilePath, ArrayList lstTBItems, ArrayList lstPartNumberInfo, ArrayList lstCustURSInfo,
            string mergeAttr, string countAttr, string blockTitleAttr, out string strErr)
        {
            // The empty point and size turn off both snapping and the area filter inside process.
            return process(strFilePath, blockTitleAttr, Point.Empty, Size.Empty, lstTBItems, lstCustURSInfo, countAttr, out strErr);
        }

        private CatchItem process(string strFilePath, string locName, Point locOffset, Size tbSize, ArrayList lstTBItems,
            ArrayList lstCustURSInfo, string countAttr, out string strErr)
        {
            ParseProtel99BinFile parser = new ParseProtel99BinFile();
            // On a parse failure, strErr carries the parser's message and null is returned.
            if (!parser.beginParse(strFilePath, false, true, out strErr))
            {
                return null;
            }
            SoloTxt loc = null;
            foreach (SoloTxt txt in parser.lstSoloTxts)
            {
                // The first match wins. ASCII spaces and ideographic (U+3000) spaces are ignored
                // on both sides.
                if (txt.txt != null && locName != null && removeSpace(txt.txt) == removeSpace(locName))
                {
                    loc = txt;
                    break;
                }
            }
            if (loc == null)
            {
                strErr = "原理图中没有找到标题栏定位文本";
                return null;
            }
            Point refPoint = new Point(loc.x, loc.y);
            if (!tbSize.IsEmpty)
            {
                // 定位文本靠到其左边最近的竖线和下边最近的横线上
                int left = int.MinValue, bottom = int.MinValue;
                foreach (Line li in parser.lstHVLines)
                {
                    // Only x1 or y1 is compared, so a line counts wherever it lies along the other
                    // axis.
                    if (li.isHorizontal && li.y1 <= loc.y && li.y1 > bottom) bottom = li.y1;
                    if (!li.isHorizontal && li.x1 <= loc.x && li.x1 > left) left = li.x1;
                }
                if (left == int.MinValue || bottom == int.MinValue)
                {
                    strErr = "定位文本不在标题栏内";
                    return null;
                }
                // Subtracting the locator cell's template offset moves refPoint to the template
                // origin. For example, lines at x 1000 and y 200 with offset (300,0) give
                // (700,200).
                refPoint = new Point(left - locOffset.X, bottom - locOffset.Y);
            }
            Rectangle rcArea = new Rectangle(refPoint, tbSize);
            CatchItem item = new CatchItem();
            foreach (ImpModItem tb in lstTBItems)
            {
                // The cell offset plus refPoint gives the position, and absolute differences give
                // the size. For example, (0,0)-(400,100) at origin (700,200) covers x 700–1099 and
                // y 200–299.
                Rectangle rc = new Rectangle(tb.pLeftBottom.X + refPoint.X, tb.pLeftBottom.Y + refPoint.Y,
                    Math.Abs(tb.pRightTop.X - tb.pLeftBottom.X), Math.Abs(tb.pRightTop.Y - tb.pLeftBottom.Y));
                // When a size was given, cells not wholly inside the title block are skipped.
                if (!tbSize.IsEmpty && !rcArea.Contains(rc))
                {
                    continue;
                }
                // 格子中的文本自下而上连起来
                SortedList texts = new SortedList();
                foreach (SoloTxt txt in parser.lstSoloTxts)
                {
                    if (txt != loc && rc.Contains(txt.x, txt.y))
                    {
                        // The key sorts by y first, then by insertion order. Texts on one row keep
                        // their scan order, and rows join from the lowest y upward. The locator
                        // text itself is never included.
                        texts[txt.y * 100000L + texts.Count] = txt.txt;
                    }
                }
                if (texts.Count > 0)
                {
                    // Texts are joined with no separator. A cell with no text leaves its attribute
                    // unset.
                    item.AttrValues[tb.strName] = string.Concat(new ArrayList(texts.Values).ToArray());
                }
            }
            // 明细表：元件库中每种元件一行，列依次为 comment、元件库名、description/footprint
            Hashtable c2d;
            string strBomErr;
            // If getCom2Desc fails, the item still comes back with no parts-list rows, and the
            // failure message is dropped.
            if (parser.getCom2Desc(strFilePath, out c2d, out strBomErr))
            {
                // Hashtable enumeration order is unspecified, so the rows are added in no fixed
                // order.
                foreach (DictionaryEntry de in c2d)
                {
                    // Each key must hold at least three '|'-separated fields; with fewer, indexing
                    // fields[2] throws.
                    string[] fields = de.Key.ToString().Split('|');
                    string[] values = { de.Value.ToString(), fields[0], fields[1], fields[2] };
                    CatchBomItem bom = new CatchBomItem();
                    bom.Number = 1;
                    // Attribute names map to values by position. Names past the fourth are
                    // ignored, and with fewer names the trailing values are dropped.
                    for (int i = 0; lstCustURSInfo != null && i < lstCustURSInfo.Count && i < values.Length; i++)
                    {
                        bom.AttrValues[lstCustURSInfo[i].ToString()] = values[i];
                    }
                    if (!string.IsNullOrEmpty(countAttr))
                    {
                        bom.AttrValues[countAttr] = "1";
                    }
                    item.BomItems.Add(bom);
                }
            }
            strErr = "success";
            return item;
        }

        private static string removeSpace(string str)
        {
            return str.Replace(" ", "").Replace("\u3000", "");
        }
    }
}
