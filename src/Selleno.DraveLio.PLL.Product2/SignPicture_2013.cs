/*
 * Writes approval signatures into a drawing's title block through native routines. SignFile checks
 * the file, tries the .mod templates beside the running assembly until one extracts the title
 * block, matches the extracted field titles against the item's signature records, and hands the
 * resulting title-to-text-or-image table to the native signing call. GetPicContext and TitleWkfGet
 * do the extraction, CheckAndSetInfo builds the table and SignPic serializes it, and the template
 * that extracted the fields must also be the one used to sign. The file also holds context-menu
 * operation labels and two IComparer classes for sorting ArrayLists.
 */
using System;
using System.Collections.Generic;
using System.Collections;
using System.Text;
using Selleno.DraveLio.Common;
using System.Runtime.InteropServices;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using System.IO;
using Selleno.DraveLio.DEL.Environment;
using System.Reflection;
using Selleno.DraveLio.PLL.Environment;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;





namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 	签字输出相关
    /// </summary>
    public class SignPicture
    {
        #region 签字DLL声明

        /// <summary>
        /// Native signing entry point. With DllImport's default character set the strings are
        /// marshalled as ANSI. SignPic reads the returned int: 2 through 44 mean failure, and
        /// GetErrInfo turns those codes into text.
        /// </summary>
        [DllImport("dwgcatch.dll", EntryPoint = "SignProc1")]
        private static extern int SignProc1(string initFile, string modFile, string fileName, string SignInfo);
        #endregion
        /// <summary>
        /// 执行签字操作
        /// </summary>
        /// <param name="item">要签字的业务对象</param>
        /// <param name="user">当前用户</param>
        /// <param name="inputFile">源文件路径</param>
        /// <param name="err">如果出错，则会有描述的错误信息</param>
        /// <returns></returns>
        public static bool SignFile(DEBusinessItem item, DEUser user,string inputFile,out string err)
        {
            // err stays null on every success path, including the early return for files that are
            // not drawings, so callers can only rely on the bool.
            err = null;
            if (!File.Exists(inputFile))
            {
                err = "指定路径的文件不存在，无法进行签字输出。";
                return false;
            }
            // Only .DWG files are signed. The comparison uses the upper-cased extension, so .dwg
            // and .Dwg also qualify, and any other existing file returns true without being
            // touched.
            string ext = System.IO.Path.GetExtension(inputFile).ToUpper();
            if (ext != ".DWG") return true;
            int retValue = 1;
            int newRevNum, newIterNum;
            System.Collections.Hashtable hsSignPic = new System.Collections.Hashtable();
            // The path is upper-cased here and passed that way to both extraction and signing.
            inputFile = inputFile.ToUpper();
            try
            {
                // Templates are looked up in the folder of the running assembly, not in the
                // working directory.
                string location = System.IO.Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location);
                     
                string[] mods = System.IO.Directory.GetFiles(location,"*.mod");

                // A folder without any .mod file fails before the signature records are queried.
                if (mods == null || mods.Length < 1)
                {
                    err = "当前目录下没有找到可用的mod文件，无法进行签字输出。";
                    return false;
                }

                // The mask is built up to 7 and passed unchanged to the signature query.
                int mask = 1;
                mask += 2;
                mask += 4;
                // Asks for the signature records of this item's revision and iteration for the
                // current user. An empty list ends the run before the drawing is read.
                ArrayList signInfos = SignatureUtil.GetProcessSignsOfReCord(item.MasterOid, item.RevNum, item.IterNum, user.Oid, mask,  out newRevNum, out newIterNum);

                if (signInfos.Count == 0) 
                {
                    err = "没有需要输出的签字信息。";
                    return false;
                }

                // The records reach CheckAndSetInfo inside this wrapper together with the item,
                // and PrintUtil.GetOutputValue reads it once per title block field.
                DEDownloadSignaturFile file = new DEDownloadSignaturFile();
                file.Item = item;
                file.SignatureInfos = signInfos; 

                string modFile = null ;
                //找出可以提取wfk信息的mod文件
                System.Collections.Hashtable hsTitle = GetPicContext(inputFile, mods,out modFile, out err);
                // Two different failures land here. If a template matched but yielded no fields
                // (for example a result file holding only its three header lines), modFile names
                // it. If no template matched, GetPicContext left modFile as "" and err holds the
                // last template's extraction error, and the generic message is used only when that
                // error is empty.
                if (hsTitle == null || hsTitle.Count == 0)
                {
                    if (modFile != null && modFile != "") err = "使用" + modFile + ",进行签字图纸提取，没有发现签字位置，可能是mod不匹配或mod的定位信息定制有问题" ;
                    else if (err == null || err == "") err = "没有发现匹配的mod文件";
                    return false;
                }
                // CheckAndSetInfo fills hsSignPic with one entry per title that has something to
                // write. This overload passes no extension, so signature images are copied as bmp.
                if (!CheckAndSetInfo(file, hsSignPic, user.Oid, hsTitle, out err))
                {
                    return false;
                }
                // modFile is the mod that extracted the title block. Signing uses the same mod so
                // that field positions match.
                return SignPic(hsSignPic, modFile, inputFile, out err);
              
            }
            catch (Exception exp)
            {
                // Exceptions raised inside the try block are reported through err and logged
                // instead of being rethrown.
                err = exp.Message;
                PLMEventLog.WriteExceptionLog(exp);
                return false;
            }
        }

        /// <summary>
        /// 签字操作
        /// </summary>
        /// <param name="hsSign">签字内容</param>
        /// <param name="mod">mod文件</param>
        /// <param name="fileName">签字操作的图文件，它必须由标题栏</param>
        /// <param name="err">如果出错，则会有描述的错误信息</param>
        /// <returns></returns>
        public static bool SignPic(System.Collections.Hashtable hsSign,string mod,string fileName,out string err)
        {
            int retValue;
            string strSignPic = "";
            err = "";
            IDictionaryEnumerator enumtIt = hsSign.GetEnumerator();
            enumtIt.Reset();
            // Builds one comma-separated string with four fields per entry: title, text, image
            // path, and a flag that is 1 for image and 0 for text. A value naming an existing file
            // goes into the image slot; anything else goes into the text slot, with a single space
            // filling the unused slot. Example: "A" → "X" with X not a file gives "A,X, ,0,"; "B"
            // → "C:\s.bmp" that exists gives "B, ,C:\s.bmp,1,". Hashtable enumeration order is
            // unspecified, so the entry order varies.
            while (enumtIt.MoveNext())
            {

                if (!File.Exists(enumtIt.Value.ToString()))
                    strSignPic = strSignPic + enumtIt.Key.ToString() + "," + enumtIt.Value.ToString() + ", ,0,";
                else
                    strSignPic = strSignPic + enumtIt.Key.ToString() + ", ," + enumtIt.Value.ToString() + ",1,";
            }
            // Drops the trailing comma left by the last entry. Within this class, SignPic is
            // reached only after CheckAndSetInfo has put at least one entry into the table.
            strSignPic = strSignPic.Remove(strSignPic.Length - 1, 1);
            // The first argument is always an empty string. mod must be the template that
            // extracted the title block so that field positions line up.
            retValue = SignProc1("", mod, fileName, strSignPic);

            // Only codes 2 through 44 count as failure. A return of 1, 0, a negative value or
            // anything above 44 returns true with err left empty.
            if (retValue > 1 && retValue <= 44)
            {
                err = GetErrInfo(retValue);
                return false;
            }
            return true;
        }
        /// <summary>
        /// 从文件中取出标题栏的信息
        /// </summary>
        /// <param name="fileName">文件名,全路径</param>
        /// <param name="mods">mod文档列表</param>
        /// <param name="mod">实际使用的mod文件名称</param>
        /// <param name="strEr">出错时信息</param>
        /// <returns>标题栏的信息</returns>
        public static System.Collections.Hashtable GetPicContext(string fileName,string[] mods,out string mod,out string strEr)
        {
            System.Collections.Hashtable hsValue = null;
            string modFile;
            bool titleok = false;
            strEr = "";
            mod = "";
            // Templates are tried in array order, and the first one whose extraction succeeds
            // wins. Templates after it are never run.
            for(int i = 0;i < mods.Length;i ++)
            {
                modFile = mods[i];
                // Each attempt overwrites strEr and hsValue, so after a pass with no success strEr
                // holds only the last template's error.
                titleok = TitleWkfGet(fileName, modFile, out strEr, out hsValue);
                if (titleok)
                {
                    mod = modFile;
                    break; //找到合适的mod文件，直接退出循环
                }
            }
            // With an empty mods array or no successful template, the result is null and mod stays
            // "". SignFile relies on this to tell "no match" apart from "matched but empty".
            if (!titleok)
            {
                //找不到mod文件或相应的mod文件无法提取出信息

                return null;
            }
            return hsValue;
        }
        #region modfunc
        /// <summary>
        /// 获取指定的文件的标题栏、明细表的中的信息
        /// </summary>
        /// <param name="fileName">文件名(全路径)</param>
        /// <param name="modFile">mod模板文件名(全路径)</param>
        /// <param name="error">错误信息(如果有错误发生)</param>
        /// <param name="hsTtile">获得的标题栏明细表的信息</param>
        /// <returns>是否获取成功标志</returns>
        private static bool TitleWkfGet(string fileName, string modFile, out string error, out System.Collections.Hashtable hsTtile)
        {
            error = "";
            hsTtile = new Hashtable();
            // The native extraction writes its result to the file named by
            // CatchFile.DWGTITLEFILENAME instead of returning it. A return of 1 means success, and
            // any other code is turned into text by GetErrInfo.
            int retValue = CatchFile.CatchProc("", modFile, fileName);
            if (retValue != 1)
            {
                error = GetErrInfo(retValue);
                return false;
            }
            else
            {
                string strTitle, strValue;
                System.IO.StreamReader sr = null;
                try
                {
                    // Reads the shared result file with code page 936. It has to be read before
                    // another extraction overwrites it, so extractions must not overlap.
                    sr = new System.IO.StreamReader(CatchFile.DWGTITLEFILENAME, System.Text.Encoding.GetEncoding(936));
                    //跳过文件前三行
                    sr.ReadLine();
                    sr.ReadLine();
                    sr.ReadLine();
                    //逐行读取 形成结果
                    strTitle = sr.ReadLine();
                    while (strTitle != null)
                    {
                        strTitle = strTitle.Trim();
                        strValue = sr.ReadLine();
                        if (strValue != null && strValue.Trim() != "")
                        {
                            // Only non-blank values are passed through Encode.
                            strValue = Encode(strValue.Trim());
                        }
                        else strValue = "";

                        hsTtile[strTitle] = strValue;
                        strTitle = sr.ReadLine();
                    }
                }
                finally
                {
                    // Any error while closing is swallowed, including sr being null when the
                    // constructor failed, so the constructor's own exception is the one that
                    // propagates.
                    try
                    {
                        sr.Close();
                    }
                    catch
                    {
                    }
                }

                return true;
            }
        }

        /// <summary>
        /// Turns drawing-text control codes into printable symbols by plain replacement in a fixed
        /// order. %%007 and %%008 become [A] and [B], %%009 becomes δ, and %%C, %%D and %%P in
        /// either case become φ, ° and ±. %%% is replaced last, so in "%%%C" the %%C match is found
        /// first and the result is "%φ".
        /// </summary>
        private static string Encode(string src)
        {
            string result = src;
            result = result.Replace("%%007", "[A]");
            result = result.Replace("%%008", "[B]");
            result = result.Replace("%%009", "δ");
            result = result.Replace("%%C", "φ");
            result = result.Replace("%%c", "φ");
            result = result.Replace("%%D", "°");
            result = result.Replace("%%d", "°");
            result = result.Replace("%%P", "±");
            result = result.Replace("%%p", "±");
            result = result.Replace("%%%", "%");
            return result;
        }

        /// <summary>
        /// 返回错误字符串
        /// </summary>
        /// <param name="retValue">错误代码</param>
        /// <returns></returns>
        private static string GetErrInfo(Int32 retValue)
        {
            // Maps a native return code to a message. Code 1 maps to the success text, while 6 and
            // every code outside 1 to 44 fall to the default message asking to check the template.
            string errInfo;
            switch (retValue)
            {
                case 1:
                    errInfo = "提取成功";
                    break;
                case 2:
                    errInfo = "为AutoCAD文件读取工具分配内存失败，一般是ADINIT.DAT版本不对，或路径不对。";
                    break;
                case 3:
                    errInfo = "初始化AutoCAD文件读取工具失败，一般是ADINIT.DAT版本不对，或路径不对。";
                    break;
                case 4:
                    errInfo = "读取模板文件失败。";
                    break;
                case 5:
                    errInfo = "定位信息不足，模板文件中定位信息项只能是2（无明细表）或5条（有明细表），或模板文件中，关键字没有或不对。";
                    break;
                case 7:
                    errInfo = "读入被提取文件strFileName失败。";
                    break;
                case 8:
                    errInfo = "没有找到标题栏，一般模板中标题栏定位文本不合适。";
                    break;
                case 9:
                    errInfo = "内存不够。";
                    break;
                case 10:
                    errInfo = "提取文件名为空。";
                    break;
                case 11:
                    errInfo = "标题栏定位文本1坐标值个数不匹配或定位文本总组数超过10。";
                    break;
                case 12:
                    errInfo = "标题栏定位文本2坐标值个数不匹配。";
                    break;
                case 13:
                    errInfo = "标题栏定位文本2坐标值个数与标题栏定位文本1坐标值个数不一样。";
                    break;
                case 14:
                    errInfo = "明细栏定位文本1坐标值个数不匹配或定位文本总组数超过10。";
                    break;
                case 15:
                    errInfo = "明细栏定位文本2坐标值个数不匹配。";
                    break;
                case 16:
                    errInfo = "明细栏定位文本2坐标值个数与明细栏定位文本1坐标值个数不一样。";
                    break;
                case 17:
                    errInfo = "没有明细栏项高信息或没有标题栏项高信息。";
                    break;
                case 18:
                    errInfo = "标题栏回写项目坐标值个数不匹配或定位文本总组数超过10。";
                    break;
                case 19:
                    errInfo = "标题栏回写项目坐标值总组数与定位文本总组数不匹配。";
                    break;
                case 20:
                    errInfo = "标题栏项目坐标值个数不匹配或定位文本总组数超过10。";
                    break;
                case 21:
                    errInfo = "标题栏项目坐标值总组数与定位文本总组数不匹配。";
                    break;
                case 22:
                    errInfo = "明细栏回写项目坐标值个数不匹配或定位文本总组数超过10。";
                    break;
                case 23:
                    errInfo = "明细栏回写项目坐标值总组数与定位文本总组数不匹配。";
                    break;
                case 24:
                    errInfo = "没有标题栏定位信息或关键字不对。";
                    break;
                case 25:
                    errInfo = "没有标题栏项目或关键字不对。";
                    break;
                case 26:
                    errInfo = "打开文件或读取提取文件信息时出错。";
                    break;
                case 27:
                    errInfo = "提取文件内容时出错。";
                    break;
                case 28:
                    errInfo = "加载提取动态库时出错。";
                    break;
                case 29:
                    errInfo = "标题栏合并项定义不是由三段组成。";
                    break;
                case 30:
                    errInfo = "明细栏合并项定义不是由三段组成。";
                    break;
                case 31:
                    errInfo = "浮动标题栏定位文本1坐标值个数不匹配。";
                    break;
                case 32:
                    errInfo = "浮动标题栏定位文本2坐标值个数不匹配。";
                    break;
                case 33:
                    errInfo = "浮动标题栏定位文本2坐标值个数与浮动标题栏定位文本1坐标值个数不匹配。";
                    break;
                case 34:
                    errInfo = "浮动标题栏高、宽信息的组数与浮动标题栏组数不匹配。";
                    break;
                case 35:
                    errInfo = "浮动标题栏项目坐标值个数不匹配或浮动标题栏定位文本1坐标值个数不匹配。";
                    break;
                case 36:
                    errInfo = "浮动标题栏项目坐标值个数不匹配。";
                    break;
                case 37:
                    errInfo = "浮动标题栏没有提取项。";
                    break;
                case 38:
                    errInfo = "提取范围项不对。";
                    break;
                case 39:
                    errInfo = "读入回写字型时加载模板出错。";
                    break;
                case 40:
                    errInfo = "明细栏可变宽项不对。";
                    break;
                case 41:
                    errInfo = "明细表要求属性块提取且要求属性块可见，但提取项中没有可见属性项。";
                    break;
                case 42:
                    errInfo = "回写字体项不对。";
                    break;
                case 43:
                    errInfo = "签字时出错";
                    break;
                case 44:
                    errInfo = "打开签字图片时出错，可能文件不存在或文件格式不对。";
                    break;
                default:
                    errInfo = "不确定错误,请检查模板文件!";
                    break;
            }
            return errInfo;
        }

        #endregion

        /// <summary>
        ///  获取要回写的内容。
        /// </summary>
        /// <param name="signItem"> 编等到要回写的产品</param>
        /// <param name="hsSign"> 产品要输出的所有签字内容</param>
        /// <param name="userOid">产品对应的组织Oid</param>
        /// <param name="hsTitle">图纸标题栏的信息</param>
        /// <param name="err"> 产生错误时返回的报错信息</param>
        /// <returns>成功返回true;失败返回 false。失败时err描述原因</returns>
        public static bool CheckAndSetInfo(DEDownloadSignaturFile signItem, Hashtable hsSign, Guid userOid,
            Hashtable hsTitle, out string err)
        {
            // Passes a null extension, which makes the main overload choose bmp without looking up
            // a file type.
            return SignPicture.CheckAndSetInfo(signItem, hsSign, userOid,
            hsTitle, out err, null);
        }

        /// <summary>
        ///  获取要回写的内容。
        /// </summary>
        /// <param name="signItem"> 编等到要回写的产品</param>
        /// <param name="hsSign"> 产品要输出的所有签字内容</param>
        /// <param name="userOid">产品对应的组织Oid</param>
        /// <param name="hsTitle">图纸标题栏的信息</param>
        /// <param name="err"> 产生错误时返回的报错信息</param>
        /// <param name="filedex"> 文件扩展名，用于确定图片格式</param>
        /// <returns>成功返回true;失败返回 false。失败时err描述原因</returns>
        public static bool CheckAndSetInfo(DEDownloadSignaturFile signItem, Hashtable hsSign, Guid userOid,
            Hashtable hsTitle, out string err, string filedex)
        {
            string signFile, fieldValue, format;
            DateTime orgtime;
            // Exists only for this call and records, for each title, the latest output time that
            // IsLateSign has seen.
            Hashtable hsDateTime = new Hashtable();
            err = null;
            string sUserName = PrintUtil.GetUserName(userOid);
     
            string picType = null ;
            //图片格式ElecSignType
            if (string.IsNullOrEmpty(filedex)) picType = "bmp";
            if (string.IsNullOrEmpty(picType))
            {
                PLFileType prFileType = new PLFileType();
                ArrayList fileTypes = prFileType.GetFileType(filedex.ToUpper());
                DEFileType fileType = null;
                if (fileTypes == null || fileTypes.Count == 0) picType = "";
                else
                {
                    fileType = fileTypes[0] as DEFileType;
                    if (fileType != null) picType = fileType.ElecSignType;
                }
            }
            if (string.IsNullOrEmpty(picType)) picType = "bmp";
 
            //可能的图片目录
            string exeDir = Path.GetDirectoryName(System.Reflection.Assembly.GetExecutingAssembly().Location);
            if (exeDir.EndsWith("\\")) exeDir = exeDir.Remove(exeDir.Length - 1, 1);

            // Date fields are formatted with the system signing-time format, or with yyyyMMdd when
            // that parameter is empty.
            string timeFormat = PLSystemParam.ParameterSignTimeFormat;
            if (string.IsNullOrEmpty(timeFormat)) timeFormat = "yyyyMMdd";

 
            // Signature images are copied into this fixed folder, which is created on first use,
            // and the native signing call reads them from there. Copies with the same file name
            // overwrite one another.
            string destTempDir = @"C:\dravelio\UserSign\";
            if (!Directory.Exists(destTempDir))
            {
                Directory.CreateDirectory(destTempDir);
            }

            // The keys are copied into a list before the loop, and each field is then looked up by
            // key.
            ArrayList key = new ArrayList(hsTitle.Keys);
            for (int i = 0; i < key.Count; i++)
            {
                string sTitle = key[i].ToString();

                // For one title block field, GetOutputValue returns the text to write, plus the
                // path of a signature image when there is one and the time used for ordering.
                // Titles that get no text are left unsigned.
                fieldValue = PrintUtil.GetOutputValue(signItem, sTitle, userOid, timeFormat,
                   out signFile, out orgtime, picType);
                if (string.IsNullOrEmpty(fieldValue)) continue;
                else if (IsLateSign(hsDateTime, sTitle, orgtime))
                {
                    // Titles ending in 日期 or 时间 are written as text even when an image exists.
                    if (sTitle.EndsWith("日期") || sTitle.EndsWith("时间"))
                    {
                        hsSign[sTitle] = fieldValue; //日期型，使用字符串打印
                    }
                    else if ((!string.IsNullOrEmpty(signFile)) && File.Exists(signFile))
                    {
                        //签字已生成，使用图片打印
                        string tempFile = destTempDir + Path.GetFileNameWithoutExtension(signFile)
                            + "." + picType;

                        try
                        {
                            File.Copy(signFile, tempFile, true);
                            hsSign[sTitle] = tempFile;
                        }
                        catch
                        {
                            // If the copy fails, the field is still signed, but as text.
                            hsSign[sTitle] = fieldValue;
                        }
                    }

 
                    else hsSign[sTitle] = fieldValue;  //签字文件不存在，使用字符串打印字符


                    // A field that already has content in the drawing is still added to hsSign.
                    // The note about it is only appended to err and does not by itself make the
                    // method fail.
                    if (hsTitle[sTitle].ToString() != "")
                    {
                        err = err + "图纸上<" + sTitle + "> 上签字信息已存在: " + hsTitle[sTitle];
                    }
                        
                }
            }
            // Success depends only on hsSign holding at least one entry. hsSign comes from the
            // caller, so entries that were already there before the call also count.
            if (hsSign.Count > 0) return true;
            else
            {
                err = "图纸上没有找到需要签字的内容";
                return false;
            }
        }

        /// <summary>
        /// 用指定标题最后文件的输出时间检测，返回当前签字条目是否是最晚
        /// </summary>
        /// <param name="hsDateTime">签字文件输出时间</param>
        /// <param name="strTitle">签字条目标题</param>
        /// <param name="torg"> 当前签字条目文件输出时间</param>
        /// <returns>是返回 true，否则返回 false</returns>
        private static bool IsLateSign(System.Collections.Hashtable hsDateTime, string strTitle, DateTime torg)
        {
            // Keeps the newest time for each title. The first call for a title stores torg and
            // returns true. Later calls return false when the stored time is later than torg, and
            // otherwise store torg and return true. Example: with 10:00 stored, torg 09:00 gives
            // false, while torg 10:00 or 11:00 gives true and replaces the stored time.
            if (hsDateTime[strTitle] == null)
            {
                hsDateTime[strTitle] = torg;
                return true;
            }
            DateTime dt = (DateTime)hsDateTime[strTitle];
            if (dt > torg) return false;
            else
                hsDateTime[strTitle] = torg;

            return true;
        }
    }


    /// <summary>
    /// 类描述：
    ///     产品结构操作常量定义
    /// </summary>
    public sealed class PSCommon
    {
        /// <summary>
        /// The values are menu captions used as operation flags. Several captions are shared by
        /// more than one constant (新建, 删除, 刷新, 打开, 浏览, 编辑 and 提交到流程), so matching on the value
        /// alone cannot tell those operations apart.
        /// </summary>
        public const string PSOP_NEWITEM = "新建";                                  //右键菜单的操作标志
        public const string PSOP_NEWFOLDER = "新建文件夹";                          //右键菜单的操作标志
        public const string PSOP_CLONEFOLDER = "类似创建文件夹";                    //右键菜单的操作标志
        public const string PSOP_IMPORTEXCEL = "Excel文件";                    //右键菜单的操作标志
        public const string PSOP_IMPORTFOLDER = "本地文件夹";                             //右键菜单的操作标志
        public const string PSOP_SETWORKPATH = "设置工作目录";                             //右键菜单的操作标志
        public const string PSOP_REFRESH = "刷新";                                  //右键菜单的操作标志

        public const string PSOP_SHOWALLSUBITEMS = "显示所有对象";                  //右键菜单的操作标志
        public const string PSOP_FOLDEREFFWAY_LASTREV = "最新版本";                 //右键菜单的操作标志
        public const string PSOP_FOLDEREFFWAY_LASTRELEASEDREV = "最新有效版本";     //右键菜单的操作标志
        public const string PSOP_FOLDEREFFWAY_PRECISEITER = "精确迭代";             //右键菜单的操作标志


        public const string PSOP_EDIT = "打开";                                  //右键菜单的操作标志
        public const string PSOP_EDITITEMS = "批量编辑";                            //右键菜单的操作标志
        public const string PSOP_SENDMESSAGE = "发送消息";                          //右键菜单的操作标志
        public const string PSOP_DOWNLOAD = "下载源文件";                           //右键菜单的操作标志
        public const string PSOP_PRINT = "图文档打印";                              //右键菜单的操作标志

        public const string PSOP_PS = "产品结构";                                   //右键菜单的操作标志       
        public const string PSOP_WHEREUSED = "使用情况查询";                        //右键菜单的操作标志
        public const string PSOP_COMPARE = "比较浏览";                               //右键菜单的操作标志
        public const string PSOP_DIFFEROUTPUT = "差异输出";                         //右键菜单的操作标志
        public const string PSOP_BELONG = "所属产品";                               //右键菜单的操作标志
        public const string PSOP_SETEFFECTIVITY = "设置有效性";                     //右键菜单的操作标志

        public const string PSOP_BROWSEPCARD = "卡片浏览";                          //右键菜单的操作标志
        public const string PSOP_EDITPPCARD = "卡片编辑";                             //右键菜单的操作标志
        public const string PSOP_EDITPPROUTE = "打开工艺路线";                             //右键菜单的操作标志
        public const string PSOP_DISTRIBUTEROUTE = "任务分发";                        //右键菜单的操作标志
        public const string PSOP_CARD_COMMIT = "提交到流程";                                 //右键菜单的操作标志

        public const string PSOP_FORM_BROWSE = "浏览";                                 //右键菜单的操作标志
        public const string PSOP_FORM_EDIT = "编辑";                                 //右键菜单的操作标志
        public const string PSOP_FORM_COMMIT = "提交到流程";                                 //右键菜单的操作标志

        public const string PSOP_FORM_PROCESSINFO = "相关流程信息";                             //右键菜单的操作标志
        public const string PSOP_DELETE = "删除";                                   //右键菜单的操作标志
        public const string PSOP_ABANDON = "废弃";                                   //右键菜单的操作标志
        public const string PSOP_UNDOABANDON = "取消废弃";                          //右键菜单的操作标志
        public const string PSOP_NEWREVISION = "创建新版本";                        //右键菜单的操作标志
        public const string PSOP_RELEASE = "定版";                                   //右键菜单的操作标志
        public const string PSOP_UNDONEWREVISION = "取消新版本";                            //右键菜单的操作标志
        public const string PSOP_LISTREVISIONS = "列出所有版本";                    //右键菜单的操作标志
   
        public const string PSOP_CHECKIN = "检入";                                  //右键菜单的操作标志
        public const string PSOP_CHECKOUT = "检出";                                 //右键菜单的操作标志
        public const string PSOP_UNDOCHECKOUT = "取消检出";                         //右键菜单的操作标志
        public const string PSOP_LISTITERATIONS = "查看更改记录";                   //右键菜单的操作标志

        public const string PSOP_SET_PSOPTION = "产品数据选项";                     //右键菜单的操作标志
        public const string PSOP_EXPORT_PS = "导出产品结构";                         //右键菜单的操作标志
        public const string PSOP_CHECK_PS = "产品结构检查";                         //右键菜单的操作标志
        public const string PSOP_CLONE = "类似创建";                                //右键菜单的操作标志
        public const string PSOP_RENAME = "更改代号";                               //右键菜单的操作标志
        public const string PSOP_DELETESHORTCUT = "删除快捷方式";                 //右键菜单的操作标志
        public const string PSOP_CUT = "剪切";                                   //右键菜单的操作标志
        public const string PSOP_COPY = "复制";                              //右键菜单的操作标志
        public const string PSOP_PASTE = "粘贴";                              //右键菜单的操作标志
        public const string PSOP_RESPONSIBILITY = "设置访问控制";                   //右键菜单的操作标志
        public const string PSOP_SECURITYLEVEL = "设置安全性";                       //右键菜单的操作标志
        public const string PSOP_DELETELINK = "删除连接";                           //右键菜单的操作标志

        public const string PSOP_OPTION = "选项";                            //右键菜单的操作标志
        public const string PSOP_REPORT = "报表";                                   //右键菜单的操作标志
        public const string PSOP_FINDCIRLEPS = "循环引用检测";                      //右键菜单的操作标志       
        public const string PSOP_BATCH = "批量操作";                                //右键菜单的操作标志
   
        public const string PSOP_OPENNF = "打开变更通知";                           //右键菜单的操作标志
        public const string PSOP_LISTNF = "列出变更通知";                           //右键菜单的操作标志

        public const string PSOP_PROMOTE = "阶段升级";                              //右键菜单的操作标志
        public const string PSOP_DEMOTE = "阶段降级";                            //右键菜单的操作标志
        public const string PSOP_LISTPHASES = "查看阶段历史";                       //右键菜单的操作标志

        public const string PSOP_VIEWFILE = "浏览";                               //右键菜单的操作标志
        public const string PSOP_EDITFILE = "编辑";                            //右键菜单的操作标志  
        public const string PSOP_REMOVEFILE = "移除";                        //右键菜单的操作标志
        public const string PSOP_PRINTFILE = "打印";                      //右键菜单的操作标志
        public const string PSOP_DOWNLOADFILE = "下载到…";                //右键菜单的操作标志
        public const string PSOP_UPLOADFILE = "上载";                    //右键菜单的操作标志
        public const string PSOP_ADDFILE = "增加";                             //右键菜单的操作标志
        public const string PSOP_MARKUPFILE = "批注";                            //右键菜单的操作标志
        public const string PSOP_VIEW_MARKUPFILE = "浏览历史批注";              //右键菜单的操作标志
        public const string PSOP_IMORPTSINGLEFILE = "提取";                     //右键菜单的操作标志     
        public const string PSOP_DRAWDROP = "拖放";                                 //右键菜单的操作标志
        public const string PSOP_RECEIVEDRAW = "接受拖放";                          //右键菜单的操作标志

        /// <summary>
        /// The data-view captions repeat general ones, so a handler that receives 新建, 删除, 刷新 or 打开
        /// also needs to know which menu raised it.
        /// </summary>
        public const string PSOP_NEW_ESET = "新建";                             //右键菜单的操作标志（数据视图）
        public const string PSOP_ACTIVATE_ESET = "激活";                            //右键菜单的操作标志（数据视图）
        public const string PSOP_DELETE_ESET = "删除";                         //右键菜单的操作标志（数据视图）
        public const string PSOP_PUBLISH_ESET = "发布";                            //右键菜单的操作标志（数据视图）
        public const string PSOP_SAVEAS_ESET = "另存为...";                             //右键菜单的操作标志（数据视图）
        public const string PSOP_REFRESH_ESET = "刷新";                                //右键菜单的操作标志（数据视图）
        public const string PSOP_VIEW_ESET = "属性";                                  //右键菜单的操作标志（数据视图）
        public const string PSOP_OPEN_ESET = "打开";                            //右键菜单的操作标志（数据视图）

        public const string PSOP_DELETE_EITEM = "删除";                        //右键菜单的操作标志（数据视图[数据项]）
        public const string PSOP_REFRESH_EITEM = "刷新";                            //右键菜单的操作标志（数据视图[数据项]）

        public const string PSOP_VAR_CONDITION = "配置条件";                            //右键菜单的操作标志（产品配置）
        public const string PSOP_VAR_STATUS = "配置状态";                               //右键菜单的操作标志（产品配置）
        public const string PSOP_VAR_PARTCONDITION = "变量配置";                            //右键菜单的操作标志（产品配置）

        public const string PSOP_BINDVIEW = "绑定视图模型";                         //右键菜单的操作标志
        public const string PSOP_UNBINDVIEW = "取消视图绑定";                       //右键菜单的操作标志

        public const string PSOP_DATAVIEW = "数据视图";                          //右键菜单的操作标志（数据视图）
        public const string PSOP_DATACHECK = "数据完整性检查";                      //右键菜单的操作标志（数据完整性检查）

        public const string PSOP_DELETECOMPELETE = "彻底删除";                //右键菜单的操作标志（回收站）
        public const string PSOP_DELETEREBACK = "还原";                               //右键菜单的操作标志（回收站）

        public const string PSOP_PRODUCT_SNAPSHOT = "产品快照";                       //右键菜单的操作标志 parent
        public const string PSOP_BROWSE_SNAPSHOT = "产品快照列表";                    //右键菜单的操作标志
        public const string PSOP_NEW_SNAPSHOT = "新建产品快照";                       //右键菜单的操作标志

        public const string PSOP_PROJECT_OPEN = "查看项目";                         //右键菜单的操作标志
        public const string PSOP_PROJECT_LISTEN = "项目监控";                         //右键菜单的操作标志

        public const string PSOP_TASK_OPEN = "打开任务";                            //右键菜单的操作标志
        public const string PSOP_TASK_ASSN = "打开工作分配";                            //右键菜单的操作标志
        public const string PSOP_TASK_PUTUPASSN = "提交任务";                       //右键菜单的操作标志
        public const string PSOP_TASK_SAVEASSN = "保存任务";                        //右键菜单的操作标志
        
        public const string PSOP_EXTEND_MENU = "扩展菜单";                      //右键菜单的操作标志

    }

    #region：排序变种使用特定的类
    /// <summary>
    /// 类 SortVarArraylistByCreateTime 的摘要。根据创建时间排序
    /// </summary>
    public class SortVarArraylistByCreateTime : IComparer
    {
        /// <summary>
        /// deType selects what is compared. Only 'S' is handled, and that case casts both elements
        /// to DEVStatus.
        /// </summary>
        public SortVarArraylistByCreateTime(bool ascending, char deType)
        {
            this.ascending = ascending;
            this.deType = deType;
        }
        /// <summary>
        /// The constructor, the only way to create the class, always replaces these initial values.
        /// </summary>
        bool ascending = true;
        char deType = 'N';
        int IComparer.Compare(object x, object y)
        {
            // With any deType other than 'S', every pair compares equal, so a sort gives no
            // defined order.
            switch (deType)
            {
                case 'S':
                    return CompareDEVStatus(x, y);
                default:
                    return 0;

            }
        }

        private int CompareDEVStatus(object x, object y)
        {
            // Descending order comes from swapping the operands, not from negating the result.
            // Elements that are not DEVStatus make the cast throw InvalidCastException.
            if (ascending) return ((DEVStatus)x).CreateTime.CompareTo(((DEVStatus)y).CreateTime);
            else return ((DEVStatus)y).CreateTime.CompareTo(((DEVStatus)x).CreateTime);
        }
    }
    #endregion
    public class SortVarArraylist : IComparer
    {
        public SortVarArraylist()
        {
        }
        int IComparer.Compare(object x, object y)
        {
            // Orders elements by their ToString text using the culture-sensitive string.CompareTo.
            // A null element throws NullReferenceException.
            return x.ToString().CompareTo(y.ToString());
        }
    }
}
