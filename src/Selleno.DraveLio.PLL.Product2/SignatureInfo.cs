/*
 * Wraps one business-operation record as a signature for printing. The constructor copies BizId,
 * executor, execution time and description, and parses the description into three remark lists.
 * The signer name comes from PrincipalRepository, and the signing date is formatted with a
 * per-instance format. The signature image is picked from the signer's stored files by extension,
 * downloaded to a temp signature folder and returned as a local path. The instance picture methods
 * all end in SignerPicturePath(string), which caches its path; the static SignerPicPath does the
 * same lookup without caching and writes a new file on each call.
 */
using System;
using System.Data;
using System.IO;
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.DEL.Environment;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;
using Selleno.DraveLio.PLL.Environment;
using Selleno.DraveLio.PLL.FileService;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;

namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 签名对象，用于打印输出时 保存对象的签名信息。
    /// </summary>
    public class SignatureInfo
    {
        #region 构造

        DateTime signTime;

        /// <summary>
        /// 签名图像的本地路径，缓存用
        /// </summary>
        string signpicPtah;

        string desc = null;

        /// <summary>
        /// Remark lists keyed RMK_A, RMK_W and RMK_I. Both constructors run ParseRemarkInfo, which
        /// creates all three keys, so the remark properties always find an ArrayList.
        /// </summary>
        Hashtable lines = new Hashtable();

        /// <summary>
        /// Record-built instances keep this default unless SetSignDateFormat is called; only the
        /// parameterless constructor reads the system sign-time format.
        /// </summary>
        string signDateFormart = "yyyyMMdd";

        string signId = null;
        Guid userOid = Guid.Empty;


        
        /// <summary>
        /// 无构造参数构造对象，占时还不知道是否应该支持无构造参数构造对象。主要用于直接获取历史记录
        /// </summary>
        public SignatureInfo()
        {
            signDateFormart = PLSystemParam.ParameterSignTimeFormat;
            if (string.IsNullOrEmpty(signDateFormart))
                signDateFormart = "yyyyMMdd";
            // desc is still null here, so all three remark lists stay empty.
            ParseRemarkInfo();
        }

        public SignatureInfo(DEBizOpRecord record)
        {
            this.signId = record.BizId;
            userOid = record.Executor;
            signTime = record.ExecuteTime;
            desc = record.Desc;
            ParseRemarkInfo();
        }

        #endregion 构造

        #region 属性

        /// <summary>
        /// 是签名对应的流程Id
        /// </summary>
        public string SignatureId
        {
            get
            {
                return signId;
            }
            set
            {
                signId = value;
            }
        }

        /// <summary>
        /// 签名人的Oid
        /// </summary>
        public Guid SignerOid
        {
            get { return userOid; }
        }

        /// <summary>
        /// 签名人的姓名
        /// </summary>
        public string SignerName
        {
            get
            {
                return PrincipalRepository.GetPrincipalNameOnly(userOid);
            }
        }

        /// <summary>
        /// 签名的日期
        /// </summary>
        public string SignDateLabel
        {
            get
            {
                // An empty format, for example after SetSignDateFormat with null or an empty
                // string, falls back to the system parameter and then to yyyyMMdd. The fallback is
                // stored, so later calls reuse it.
                if (string.IsNullOrEmpty(signDateFormart))
                    signDateFormart = PLSystemParam.ParameterSignTimeFormat;
                if (string.IsNullOrEmpty(signDateFormart))
                    signDateFormart = "yyyyMMdd";

                return signTime.ToString(signDateFormart); 
            }
        }

        /// <summary>
        /// 签名的日期
        /// </summary>
        public DateTime SignDate
        {
            get { return signTime; }
        }

        /// <summary>
        /// 获取签名图象的路径
        /// </summary>
        /// <returns></returns>
        public string SignerPicturePath(string dex)
        {
            //缓存图象文件路径
            if (!string.IsNullOrEmpty(signpicPtah) && File.Exists(signpicPtah))
                return signpicPtah;

            // An empty extension defaults to bmp, and file names are matched against it without
            // regard to case.
            if (string.IsNullOrEmpty(dex))
                dex = "bmp";

            //下载到本地
            try
            {
                PLUser plUser = new PLUser();
                DataSet ds = plUser.GetSignByUserOid(userOid);
                DEUser deUser = plUser.GetUserByOid(userOid);
                if (ds == null || ds.Tables.Count == 0 || ds.Tables[0].Rows.Count == 0)
                    return null;
                string filenameTemp;
                Guid signOid = Guid.Empty;
                // Each row's file name is reduced to its lower-case extension without the dot and
                // compared with dex; for example, Sign.BMP becomes bmp. When several rows match,
                // the last one wins because the loop does not stop.
                foreach (DataRow dr in ds.Tables[0].Rows)
                {
                    filenameTemp = dr["PLM_FILENAME"].ToString().ToLower();
                    filenameTemp = Path.GetExtension(filenameTemp);
                    if (filenameTemp.StartsWith(".")) //点号是可能不存在的
                        filenameTemp = filenameTemp.Replace('.', ' ').Trim();
                    if (filenameTemp.ToLower() == dex.ToLower())
                    {
                        signOid = new Guid((byte[])dr["PLM_FILEOID"]);
                    }
                }
                if (signOid == Guid.Empty)
                    return null;
                // Files go to temp\signature under the configured filetemp path and are named from
                // the signer's log id and the extension, so repeated downloads for one user reuse
                // the same name. If the user cannot be loaded, deUser is null, and the resulting
                // exception is rethrown below as PLMException.
                string destDir = Path.Combine(ConstConfig.GetPath("filetemp"), "temp\\signature") ;
                if (!Directory.Exists(destDir))
                    Directory.CreateDirectory(destDir);

				string destPath = Path.Combine(destDir, deUser.LogId + "." + dex );//ClaRel_BROWSE
                // The path returned by the download is cached, and later calls reuse it for as
                // long as the file exists.
                signpicPtah = FSClientUtil.DownloadFile("ClaRel_BROWSE", signOid, destPath);

                if (!File.Exists(signpicPtah))
                    return null;

                return signpicPtah;
            }
            catch (Exception err)
            {
                // Lookup, folder and download failures all become a PLMException carrying the
                // signer name and the original message. A user without a matching file returns
                // null instead.
                throw new PLMException("获取用户<" + this.SignerName + ">的签名文件时发生错误: " + err.Message);
            }
        }

        /// <summary>
        /// 获取签名图像并返回，加Guid参数实现两种格式。
        /// </summary>
        /// <param name="FileTypeOid"></param>
        /// <returns></returns>
        public string SignerPicturePath(Guid FileTypeOid)
        {
            // Returns an empty string, not null, for an empty Guid or an unknown file type;
            // otherwise the type's ElecSignType is the extension passed on.
            if (Guid.Empty.Equals(FileTypeOid)) return "";

            PLFileType plFileType = new PLFileType();
            DEFileType defiletype = plFileType.GetFileType(FileTypeOid);

            if (defiletype == null) return "";

            return SignerPicturePath(defiletype.ElecSignType);
        }

        /// <summary>
        /// 根据签名文件扩展名，获取签名文件路径
        /// </summary>
        /// <param name="postfix">签名文件扩展名</param>
        /// <returns></returns>
        public string SignerPicturePathbyPostfix(string postfix)
        {
            PLFileType plFileType = new PLFileType();
            ArrayList FileTypearr = plFileType.GetFileType(postfix);
            // Only the first file type found for the postfix is used; finding none gives an empty
            // string.
            if (FileTypearr == null || FileTypearr.Count == 0) return "";

            DEFileType defiletype = FileTypearr[0] as DEFileType;

            return SignerPicturePath(defiletype.ElecSignType);
        }

        /// <summary>
        /// 活动实例的批注
        /// </summary>
        public string[] ActivityInsRemarks
        {
            get
            {
                // Each call copies the stored list into a new array, so changes to the result
                // leave the remarks untouched.
                return (string[])(lines["RMK_A"] as ArrayList).ToArray(typeof(string));
            }
        }

        /// <summary>
        /// 工作项的批注
        /// </summary>
        public string[] WorkItemRemarks
        {
            get
            {
                return (string[])(lines["RMK_W"] as ArrayList).ToArray(typeof(string));
            }
        }

        /// <summary>
        /// 业务项的批注
        /// </summary>
        public string[] BizItemRemarks
        {
            get
            {
                return (string[])(lines["RMK_I"] as ArrayList).ToArray(typeof(string));
            }
        }

        /// <summary>
        /// 签名日期的格式化样式
        /// </summary>
        /// <param name="format">日期高置样式</param>
        public void SetSignDateFormat(string format)
        {
            // Affects only this instance; a null or empty format is resolved later, in
            // SignDateLabel.
            signDateFormart = format;
        }

        #endregion 属性

        #region 得到签名图像路径，并负责下载

        /// <summary>
        /// 获取用户的签名图像路径。用于生成带签名的打印文档
        /// </summary>
        /// <param name="uOid"></param>
        /// <returns></returns>
        public static string SignerPicPath(Guid uOid, string elecSignFilePostfix)
        {
            // Unlike the instance method, this does no caching and names the file with a new GUID
            // and no extension, so each call leaves a separate file in the temp signature folder.
            // Existence is checked on the path DownloadFile returns, while destPath is what is
            // handed back. When several rows match the extension, the last one is used.
            try
            {
                PLUser plUser = new PLUser();
                DataSet ds = plUser.GetSignByUserOid(uOid);
                if (ds == null || ds.Tables.Count == 0 || ds.Tables[0].Rows.Count == 0)
                    return null;
                if (string.IsNullOrEmpty(elecSignFilePostfix))
                    elecSignFilePostfix = "bmp";
                string filenameTemp;
                Guid signOid = Guid.Empty;
                foreach (DataRow dr in ds.Tables[0].Rows)
                {
                    filenameTemp = dr["PLM_FILENAME"].ToString().ToLower();
                    filenameTemp = Path.GetExtension(filenameTemp);
                    if (filenameTemp.StartsWith(".")) //点号是可能不存在的
                        filenameTemp = filenameTemp.Replace('.', ' ').Trim();
                    if (filenameTemp.ToLower() == elecSignFilePostfix.ToLower())
                    {
                        signOid = new Guid((byte[])dr["PLM_FILEOID"]);
                    }
                }
                if (signOid == Guid.Empty)
                    return null;
                DEUser deUser = plUser.GetUserByOid(uOid);
                string destDir = Path.Combine(ConstConfig.GetPath("filetemp"), "temp\\signature"); ;
                if (!Directory.Exists(destDir))
                    Directory.CreateDirectory(destDir);

                System.Guid sessionOid = System.Guid.NewGuid();
                string destPath = Path.Combine(destDir,  sessionOid.ToString() );//ClaRel_BROWSE
                string signpicPtah = FSClientUtil.DownloadFile("ClaRel_BROWSE", signOid, destPath);

                if (!File.Exists(signpicPtah))
                    return null;

                return destPath;
            }
            catch (Exception err)
            {
                throw new PLMException("获取用户的签名文件时发生错误: " + err.Message);
            }
        }

        /// <summary>
        /// 获取用户的签名图像路径。用于生成带签名的打印文档
        /// </summary>
        /// <param name="uOid"></param>
        /// <param name="filePostfix"></param>
        /// <returns></returns>
        public static string SignerPicPathByFilePostfix(Guid uOid, string filePostfix)
        {
            PLFileType plFileType = new PLFileType();
            // filePostfix must be non-null because it is upper-cased for the lookup. When no type
            // matches, the extension is empty and SignerPicPath falls back to bmp.
            ArrayList FileTypearr = plFileType.GetFileType(filePostfix.ToUpper());

            DEFileType defiletype = null;
            string strElecSignType = "";
            if (FileTypearr == null || FileTypearr.Count == 0)
                strElecSignType = "";
            else
            {
                defiletype = FileTypearr[0] as DEFileType;
                if (defiletype != null) strElecSignType = defiletype.ElecSignType;
            }
            return SignerPicPath(uOid, strElecSignType);
        }
        #endregion 得到签名图像路径，并负责下载


        #region 批注信息，为以后的扩展预留。

        /// <summary>
        /// Extracts tagged remarks from desc in three passes, in the order RMK_A, RMK_W, RMK_I.
        /// Each pass cuts out every tag pair it finds and stops when either tag is missing. For
        /// example, x&lt;RMK_A&gt;a&lt;/RMK_A&gt;y&lt;RMK_A&gt;b&lt;/RMK_A&gt; yields RMK_A entries
        /// a and b and leaves xy for the later passes. An end tag found before its start tag gives
        /// a negative length, and Substring throws.
        /// </summary>
        void ParseRemarkInfo()
        {
            // Recreating the three lists keeps all keys present even when desc is null or holds no
            // tags.
            lines.Clear();
            lines["RMK_A"] = new ArrayList();
            lines["RMK_W"] = new ArrayList();
            lines["RMK_I"] = new ArrayList();
            int i = -1;
            int j = -1;
            string temp = desc;
            string startTag = "<RMK_A>";
            string endTag = "</RMK_A>";

            while (temp != null && temp.Trim() != "")
            {
                i = temp.IndexOf(startTag);
                j = temp.IndexOf(endTag);
                if (i > -1 && j > -1)
                {
                    (lines["RMK_A"] as ArrayList).Add(temp.Substring(i + startTag.Length, j - i - startTag.Length));
                    // Removing the matched pair lets the next IndexOf find the following pair of
                    // the same tag.
                    temp = temp.Substring(0, i) + temp.Substring(j + endTag.Length);
                }
                else
                {
                    break;
                }
            }

            startTag = "<RMK_W>";
            endTag = "</RMK_W>";
            while (temp != null && temp.Trim() != "")
            {
                i = temp.IndexOf(startTag);
                j = temp.IndexOf(endTag);
                if (i > -1 && j > -1)
                {
                    (lines["RMK_W"] as ArrayList).Add(temp.Substring(i + startTag.Length, j - i - startTag.Length));
                    temp = temp.Substring(0, i) + temp.Substring(j + endTag.Length);
                }
                else
                {
                    break;
                }
            }

            startTag = "<RMK_I>";
            endTag = "</RMK_I>";
            while (temp != null && temp.Trim() != "")
            {
                i = temp.IndexOf(startTag);
                j = temp.IndexOf(endTag);
                if (i > -1 && j > -1)
                {
                    (lines["RMK_I"] as ArrayList).Add(temp.Substring(i + startTag.Length, j - i - startTag.Length));
                    temp = temp.Substring(0, i) + temp.Substring(j + endTag.Length);
                }
                else
                {
                    break;
                }
            }
        }

        #endregion 
    }
}
