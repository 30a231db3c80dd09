/*
 * Reads title-block values out of a Protel binary drawing by position rather than by labels. The
 * parser turns the file into string records, and each record is wrapped in a ProtelRecord. Text
 * records become candidate values, and the segments of line records give the vertical X and
 * horizontal Y boundaries of the grid. A locator text, matched by name with spaces ignored, is
 * snapped to the grid and becomes the origin for the configured cell rectangles. The text found in
 * each cell is stored under the item's name in a Hashtable field that every call resets, so calls
 * on one instance share that field.
 */
using System;
using System.Collections;
using System.Text;
using Selleno.DraveLio.PLL.Product2;
using System.Drawing;


namespace BasicProtel09API
{
    /// <summary>
    /// 从纸张中解析标题栏参数类
    /// </summary>
    public class ExtProtelTitleBlock
    {
        // 标题栏名称和对应的信息
        private Hashtable htTitleBlockParas = null;
        /// <summary>
        /// Shared by both public methods; each call passes its own file path.
        /// </summary>
        private ParseProtel09BinFile protelBinFileParser = new ParseProtel09BinFile();

        /// <summary>
        /// 获取图纸的标题栏信息
        /// </summary>
        /// <param name="strFilePath">图纸文件路径</param>
        /// <param name="tbSize">标题栏大小</param>
        /// <param name="locTxtInfo">图纸中定位文本信息</param>
        /// <param name="lstTBItems">定位文本中， 需获取的参数信息， ， 格式如下： 项目名， 坐标值和集合， 坐标位大小写不区分</param>
        /// <param name="strMsg">执行信息</param>
        /// <returns></returns>
        public Hashtable getTitleBolockParas(string strFilePath, Size tbSize, ImpModItem locTxtInfo, ArrayList lstTBItems, out string strMsg)
        {
            ArrayList pRecordsArr = null;
            StringBuilder sbMsg = null;
            try
            {
                // When the parser fails, its message is returned and no table is built.
                if (protelBinFileParser.binToArr(strFilePath, out pRecordsArr, out sbMsg))
                {
                    ArrayList lstTextObjs = new ArrayList(); // 标题栏格子区域中可能的参数对象
                                                             // 可能的标题栏边界值
                    ArrayList lstLineObjsY = new ArrayList();
                    ArrayList lstLineObjsX = new ArrayList();
                    // 将数据归类到文本和线
                    foreach (string strRecord in pRecordsArr)
                    {
                        // Record types 1 and 3 are treated as text and type 2 as lines; records of
                        // any other type are ignored.
                        ProtelRecord pr = new ProtelRecord(strRecord);
                        switch (pr.iType)
                        {
                            case 1:
                            case 3:
                                lstTextObjs.Add(pr);
                                break;
                            case 2:
                                // A segment is axis-aligned when its ends share a Y (horizontal)
                                // or an X (vertical); sloped segments add no boundary, and
                                // repeated coordinates stay in the lists as duplicates.
                                foreach (ProtelRecord prSeg in pr.toLine())
                                {
                                    if (prSeg.pStart.Y == prSeg.pEnd.Y)
                                    {
                                        lstLineObjsY.Add(prSeg.pStart.Y);
                                    }
                                    else if (prSeg.pStart.X == prSeg.pEnd.X)
                                    {
                                        lstLineObjsX.Add(prSeg.pStart.X);
                                    }
                                }
                                break;
                        }
                    }
                    // If no text matches the locator name, the point stays at (0,0), so snapping
                    // below succeeds only when a boundary at or below zero exists.
                    Point locPoint = new Point(0, 0);
                    // 遍历文本对象， 定位坐标， 标题栏定位文本在纸纸张右下角实际坐标
                    foreach (ProtelRecord prTxt in lstTextObjs)
                    {
                        // removeSpace would throw on null, which is why both names are checked
                        // first; the first match wins.
                        if (prTxt.strText != null && locTxtInfo.strName != null && removeSpace(prTxt.strText).Equals(removeSpace(locTxtInfo.strName)))
                        {
                            locPoint = new Point(prTxt.pLocation.X, prTxt.pLocation.Y);
                            break;
                        }
                    }
                    // 根据定位文本位置，对应到实际标题栏的边界值
                    lstLineObjsX.Sort();
                    lstLineObjsY.Sort();
                    int i = 0;
                    // Stops at the first boundary greater than the locator X; for example, with X
                    // lines [100, 300, 500] and locator X 320, i ends at 2 and X snaps to 300.
                    for (; i < lstLineObjsX.Count && (int)lstLineObjsX[i] <= locPoint.X; i++)
                    {
                    }
                    // i == 0 means no vertical line lies at or left of the locator, so there is no
                    // cell edge to snap to.
                    if (i == 0)
                    {
                        strMsg = "定位文本不在标题栏内";
                        return null;
                    }
                    locPoint.X = (int)lstLineObjsX[i - 1];
                    for (i = 0; i < lstLineObjsY.Count && (int)lstLineObjsY[i] <= locPoint.Y; i++)
                    {
                    }
                    if (i == 0)
                    {
                        strMsg = "定位文本不在标题栏内";
                        return null;
                    }
                    locPoint.Y = (int)lstLineObjsY[i - 1];
                    //标题栏定位点转换为AD标题栏右下角定位文本的相对坐标
                    Point RefPoint = new Point();
                    // Subtracting the locator's configured left-bottom gives the grid origin. For
                    // example, snapped (300, 40) with configured (280, 20) gives RefPoint (20,
                    // 20), which every item offset is then shifted by.
                    RefPoint.X = locPoint.X - locTxtInfo.pLeftBottom.X;
                    RefPoint.Y = locPoint.Y - locTxtInfo.pLeftBottom.Y;
                    // 获取标题栏中定义的参数
                    Rectangle rcArea = new Rectangle(RefPoint, tbSize);
                    // 在定位文本的基础上， 遍历参数项
                    ArrayList lstItemParas = new ArrayList();
                    // Reset here so that a table from an earlier call on this instance is never
                    // returned.
                    htTitleBlockParas = null;
                    foreach (ImpModItem pTBItem in lstTBItems)
                    {
                        // Cell size comes from the configured corners; the shifted left-bottom
                        // corner is a copy, so the caller's items stay as they were.
                        Size sz = new Size(Math.Abs(pTBItem.pLeftBottom.X - pTBItem.pRightTop.X), Math.Abs(pTBItem.pLeftBottom.Y - pTBItem.pRightTop.Y));
                        // 定位该参数的实际位置
                        Point ptLeftBottom = new Point(pTBItem.pLeftBottom.X + RefPoint.X, pTBItem.pLeftBottom.Y + RefPoint.Y);
                        Rectangle rcValueArea = new Rectangle(ptLeftBottom, sz);
                        // Reused for each item, so it must be cleared before collecting that
                        // item's texts.
                        lstItemParas.Clear();
                        // 遍历所有参数对象， 判断其位置是否出于参数矩形区域内
                        foreach (ProtelRecord pr in lstTextObjs)
                        {
                            //通过包含来进行判断
                            if (rcValueArea.Contains(pr.pLocation) && rcArea.Contains(rcValueArea))
                            {
                                // The table is created only once a match exists, so a call with
                                // no matches returns null.
                                if (htTitleBlockParas == null)
                                {
                                    htTitleBlockParas = new Hashtable();
                                }
                                lstItemParas.Add(pr);
                            }
                        }
                        // An item with no text inside its cell gets no key at all; it is not
                        // stored as an empty string.
                        if (lstItemParas.Count == 0)
                        {
                            continue;
                        }
                        else if (lstItemParas.Count == 1)
                        {
                            // Assigning by indexer means a later item with the same strName
                            // overwrites an earlier one.
                            htTitleBlockParas[pTBItem.strName] = ((ProtelRecord)lstItemParas[0]).strText;
                        }
                        else
                        {
                            // Bubble sort by ascending Y. It swaps only on a strict less-than, so
                            // texts with equal Y keep their record order.
                            for (int ii = 0; ii < lstItemParas.Count; ii++)
                            {
                                for (int jj = lstItemParas.Count - 1; jj > ii; jj--)
                                {
                                    if (((ProtelRecord)lstItemParas[jj]).pLocation.Y < ((ProtelRecord)lstItemParas[jj - 1]).pLocation.Y)
                                    {
                                        ProtelRecord pTemp = (ProtelRecord)lstItemParas[jj];
                                        lstItemParas[jj] = (ProtelRecord)lstItemParas[jj - 1];
                                        lstItemParas[jj - 1] = pTemp;
                                    }
                                }
                            }
                            // Pieces are joined with no separator, in ascending Y order.
                            string strTemp = "";

                            foreach (ProtelRecord pTemp in lstItemParas)
                            {
                                strTemp = strTemp + pTemp.strText;
                            }
                            htTitleBlockParas[pTBItem.strName] = strTemp;
                        }
                    }
                    // Success is reported even when no item matched and the returned table is
                    // null.
                    strMsg = "success";
                    return htTitleBlockParas;
                }
                else
                {
                    strMsg = sbMsg.ToString();
                    return null;
                }
            }
            catch (Exception)
            {
                // Any exception raised inside, including one from the parser or a record
                // constructor, reaches the caller as a new Exception with this fixed message.
                throw new Exception("获取图纸的标题栏信息出错。");
            }
        }



        /// <summary>
        ///  获取图纸中的记录信息
        /// </summary>
        /// <param name="strFilePath">图纸文件路径</param>
        /// <param name="lstAscRecords">记录信息</param>
        /// <returns>处理结果  </returns>
        public bool getProtelRecrods(string strFilePath, out ArrayList lstAscRecords, out StringBuilder sbMsg)
        {
            // The out values are set before the call because C# requires it; the parser then
            // supplies the real list and message.
            lstAscRecords = null; sbMsg = null;
            return protelBinFileParser.binToArr(strFilePath, out lstAscRecords, out sbMsg);
        }
        private string removeSpace(string str)
        {
            // Only ASCII spaces and U+3000 ideographic spaces are stripped; tabs and other
            // whitespace are kept.
            string strFullWidthSpace = new string('\u3000', 1);
            string strAsciiSpace = new string(' ', 1);
            return str.Replace(strAsciiSpace, "").Replace(strFullWidthSpace, "");
        }
    }






}
