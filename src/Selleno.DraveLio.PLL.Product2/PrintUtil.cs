/*
 * Resolves a named field of a printable form to a display string for one business item and its
 * signature records. Where the field names a signer, it also hands back the local path of a
 * downloaded signature image. Every overload funnels into the GetOutputValue that takes a string
 * postfix, which dispatches on the field name. P. prefixes read signature records by BizId; M., R.
 * and I. prefixes read master, revision and iteration attributes. Bare names cover version, id,
 * name, print time, the printing user, a controlled-copy mark, or a signature record. Names come
 * through SignatureInfo, PrincipalRepository and the user-name cache kept by GetUserName.
 */
using System;
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Environment;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Admin.DataModel;
using Selleno.DraveLio.PLL.Admin.LifeCycle;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;
using Selleno.DraveLio.PLL.Environment;

namespace Selleno.DraveLio.PLL.Product2
{    
    /// <summary>
    /// 打印工具。
    /// </summary>
	public sealed class PrintUtil
	{
        /// <summary>
        /// Maps a user Oid to a user name and is shared by all callers in the process. GetUserName
        /// creates it on first use, and nothing clears it, so a cached name stays for the life of
        /// the process.
        /// </summary>
        static Hashtable hsUser = null; 

        public PrintUtil() { }       

        /// <summary>
        /// 获取打印单据的域内容
        /// </summary>
        /// <param name="name">单据域名</param>
        /// <returns>域内容</returns>
        public static string GetOutputValue(DEDownloadSignaturFile signItem, string name, Guid userOid, string dateFormat, out string signatureFilePath, string elecSignFilePostfix)
        {
            DateTime theTime;
            // The signing time is discarded here; callers that need it use an overload with an out
            // DateTime.
            return GetOutputValue(signItem, name, userOid, dateFormat, out signatureFilePath, out theTime, elecSignFilePostfix);
        }


        /// <summary>
        /// 获取打印单据的域内容
        /// </summary>
        /// <param name="name">单据域名</param>
        /// <returns>域内容</returns>
        public static string GetOutputValue(DEDownloadSignaturFile signItem, string name, Guid userOid, string dateFormat, out string signatureFilePath, Guid FileTypeOid)
        {
            DateTime theTime;
            return GetOutputValue(signItem, name, userOid, dateFormat, out signatureFilePath, out theTime, FileTypeOid);
        }


        /// <summary>
        /// 获取打印单据的域内容
        /// </summary>
        /// <param name="name">单据域名</param>
        /// <returns>域内容</returns>
        public static string GetOutputValue(DEDownloadSignaturFile signItem, string name, Guid userOid, string dateFormat, out string signatureFilePath, out DateTime theTime, Guid FileTypeOid)
        {

            PLFileType plFileType = new PLFileType();
            DEFileType defiletype = null;
            string strElecSignType;
            Guid fileTypeOid = Guid.Empty;
            // Guid.Empty skips the file-type lookup, and an unknown type also leaves defiletype
            // null. Either way the postfix is empty, and the picture-path methods then fall back
            // to bmp.
            if (fileTypeOid.Equals(FileTypeOid) != true) defiletype = plFileType.GetFileType(FileTypeOid);

            strElecSignType = defiletype == null ? "" : defiletype.ElecSignType;

            return GetOutputValue(signItem, name, userOid, dateFormat, out signatureFilePath, out theTime, strElecSignType);
        }


        /// <summary>
        /// 获取打印单据的域内容
        /// </summary>
        /// <param name="name">单据域名</param>
        /// <returns>域内容</returns>
        public static string GetOutputValue(DEDownloadSignaturFile signItem, string name, Guid userOid, string dateFormat, out string signatureFilePath, out DateTime theTime, string elecSignFilePostfix)
        {
            // These defaults hold for every exit. theTime stays at the local current time unless a
            // matching signature record overwrites it, and signatureFilePath stays null unless a
            // signer or user image is resolved.
            theTime = DateTime.Now;
            signatureFilePath = null;

            // A blank field name or a missing signature item gives an empty field rather than an
            // exception.
            if (name == null || name.Trim() == "") return "";
            if (signItem == null) return "";

            string sName;
            int dotPos1;
            int dotPos2;
            if (name.ToUpper().StartsWith("P."))
            {
                dotPos1 = name.ToUpper().IndexOf(".");
                dotPos2 = name.ToUpper().LastIndexOf(".");
                // A single dot means the P.bizId form, which yields the signer name and image; two
                // or more dots mean P.bizId.suffix, which yields the signing date. For example, in
                // P.AB.D the first dot is at 1 and the last at 4, so the BizId is the substring
                // from 2 of length 2, which is AB.
                if (dotPos1 == dotPos2)
                {
                    //“P.session.vect.r”，目前为C、D、E、F、G。依次表示vect在session（session 为工艺流程的bizId）里的会签，审核，“批准"，“复核"，“总师会签"
                    foreach (DEBizOpRecord recd in signItem.SignatureInfos)
                    {
                        // Only the first record with this BizId is used. The BizId comparison is
                        // case-sensitive against the original text, even though the P. prefix
                        // matches in any case.
                        if (recd.BizId == name.Substring(dotPos1 + 1))
                        {
                            SignatureInfo sigInfo = new SignatureInfo(recd);
                            theTime = sigInfo.SignDate;
                            // A failed image lookup leaves the path null but still returns the
                            // signer name, so the field prints without an image.
                            try
                            {
                                signatureFilePath = sigInfo.SignerPicturePath(elecSignFilePostfix);
                            }
                            catch
                            {
                                signatureFilePath = null;//提示签名图像文件不存在即可,无须其他显示
                            }
                            return sigInfo.SignerName;
                        }
                    }
                    return "";
                }
                else
                {
                    foreach (DEBizOpRecord recd in signItem.SignatureInfos)
                    {
                        // Everything between the first and last dot is taken as the BizId, so with
                        // more than two dots the BizId itself contains dots. Nothing after the
                        // last dot is read.
                        if (recd.BizId == name.Substring(dotPos1 + 1, dotPos2 - dotPos1 - 1))
                        {
                            SignatureInfo sigInfo = new SignatureInfo(recd);
                            // The format must be set before SignDateLabel is read. An empty
                            // dateFormat falls back to the system sign-time format and then to
                            // yyyyMMdd.
                            sigInfo.SetSignDateFormat(dateFormat);
                            theTime = sigInfo.SignDate;
                            return sigInfo.SignDateLabel;
                        }
                    }
                    return "";

                }
            }
            else if (name.ToUpper().StartsWith("M."))
            {
                // The attribute name is upper-cased before lookup, while the Chinese case labels
                // are unaffected by ToUpper. The attribute value is fetched even when one of the
                // named cases below ignores it.
                sName = name.ToUpper().Substring(2);
                object value = signItem.Item.Master.GetAttrValue(sName);
                switch (sName)
                {
                    case "代号":
                    case "ID":
                        return signItem.Item.Id;
                    case "CLASS":
                    case "类型":
                        return ModelContext.MetaModel.GetClassLabel(signItem.Item.ClassName);
                    case "HOLDER":
                    case "持有人":
                        return PrincipalRepository.GetPrincipalNameOnly(signItem.Item.Holder);
                    case "STATE":
                    case "状态":
                        return signItem.Item.StateLabel;
                    case "PHASE":
                    case "所属阶段":
                        return PLLifeCycle.GetPhaseName(signItem.Item.Phase);
                    default:
                        if (value != null)
                            return Convert.ToString(value);
                        else
                            return "";
                }
            }
            else if (name.ToUpper().StartsWith("R."))
            {
                sName = name.ToUpper().Substring(2);
                object value = signItem.Item.Revision.GetAttrValue(sName);
                switch (sName)
                {
                    case "CREATETIME":
                    case "RELEASETIME":
                        // The cast throws when the attribute is not a DateTime; a null attribute
                        // (e.g. not yet released) gives an empty string.
                        if (value == null) return "";
                        return ((DateTime)value).ToString(dateFormat);
                    case "CREATOR":
                    case "RELEASER":
                        if (value == null) return "";
                        // Creator and releaser attributes hold a principal Oid that is turned into
                        // a display name; a value of any other type makes the cast throw.
                        return PrincipalRepository.GetPrincipalNameOnly((Guid)value);
                    case "REVSTATE":
                    case "版本状态":
                        return signItem.Item.RevStateLabel;
                    default:
                        if (value != null)
                            return Convert.ToString(value);
                        else
                            return "";
                }
            }
            else if (name.ToUpper().StartsWith("I."))
            {
                sName = name.ToUpper().Substring(2);
                object value = signItem.Item.Iteration.GetAttrValue(sName);
                // A null attribute returns empty before the switch, so the casts below only see
                // non-null values. The named keys assume Guid or DateTime values. Any other key
                // formats a DateTime with dateFormat and everything else with Convert.ToString.
                if (value != null)
                {
                    switch (sName)
                    {
                        case "CREATOR":
                        case "LATESTUPDATOR":
                            return PrincipalRepository.GetPrincipalNameOnly((Guid)value);
                        case "CHECKINTIME":
                        case "CREATETIME":
                        case "LATESTUPDATETIME":
                            return ((DateTime)value).ToString(dateFormat);
                        default:
                            if (value is DateTime)
                                return ((DateTime)value).ToString(dateFormat);
                            else
                                return Convert.ToString(value);
                    }
                }
                else
                {
                    return "";
                }
            }
            else
            {
                switch (name.ToUpper())
                {
                    case "版本":
                    case "版本号":
                    case "打印版本":
                        // Joins revision and iteration with a dot; for example, revision 2 and
                        // iteration 3 give 2.3.
                        return signItem.Item.Revision.Revision.ToString() + "." + signItem.Item.Iteration.Iteration.ToString();
                    case "代号":
                        return signItem.Item.Id;
                    case "名称":
                        return signItem.Item.Name;
                    case "NOW":
                    case "打印时间":
                    case "输出时间":
                    case "打印日期":
                    case "输出日期":
                        {
                            // theTime is not updated for these names, so it keeps the local time
                            // set at entry while the printed text uses the server date.
                            return PLSystemParam.GetServerDate().ToString(dateFormat);

                        }

                    case "LOGONUSER.NAME":
                    case "打印":
                    case "打印人":
                    case "LOGONUSER.LOGID":
                        {
                            // The printing user's name is returned only when that user also has a
                            // signature image on disk. Each of the following gives an empty field:
                            // an unknown user, a null path from SignerPicPath, a lookup exception
                            // (which sets the path to empty), or a missing file.
                            string str = GetUserName(userOid);
                            if (str != "")
                            {
                                try
                                {
                                    signatureFilePath = SignatureInfo.SignerPicPath(userOid, elecSignFilePostfix);
                                }
                                catch
                                {
                                    signatureFilePath = "";
                                }
                                if (signatureFilePath != "" && System.IO.File.Exists(signatureFilePath)) return str;
                            }
                            return "";
                        }
                    case "SKBS":
                    case "受控标识":
                        {
                            PLUser pluser = new PLUser();
                            DEUser deuser;
                            // The controlled-copy mark is read from the user whose log id is SKBS.
                            // Its name is returned even when its image cannot be fetched, and in
                            // that case the path is empty.
                            deuser = pluser.GetByLogId("SKBS");
                            if (deuser != null)
                            {
                                try
                                {
                                    signatureFilePath = SignatureInfo.SignerPicPath(deuser.Oid, elecSignFilePostfix);
                                }
                                catch
                                {
                                    signatureFilePath = "";
                                }
                                return deuser.Name;
                            }
                            else return "";
                        }
                    default:
                        // Names ending in 时间 or 日期 drop those two characters to form the BizId and
                        // yield the formatted signing date; for example, 审核日期 looks up BizId 审核.
                        if (name.EndsWith("时间") || name.EndsWith("日期"))
                        {
                            foreach (DEBizOpRecord recd in signItem.SignatureInfos)
                            {
                                if (recd.BizId == name.Substring(0, name.Length - 2))
                                {
                                    SignatureInfo sigInfo = new SignatureInfo(recd);
                                    theTime = sigInfo.SignDate;
                                    sigInfo.SetSignDateFormat(dateFormat);
                                    return sigInfo.SignDateLabel;
                                }
                            }
                            return "";
                        }
                        else
                        {
                            // Any other name is itself taken as a BizId and yields the signer name
                            // and image, as in the single-dot P. form. A name with no matching
                            // record yields an empty string.
                            foreach (DEBizOpRecord recd in signItem.SignatureInfos)
                            {
                                if (recd.BizId == name)
                                {
                                    SignatureInfo sigInfo = new SignatureInfo(recd);
                                    theTime = sigInfo.SignDate;
                                    try
                                    {
                                        signatureFilePath = sigInfo.SignerPicturePath(elecSignFilePostfix);
                                    }
                                    catch
                                    {
                                        signatureFilePath = null;//提示签名图像文件不存在即可,无须其他显示
                                    }
                                    return sigInfo.SignerName;
                                }
                            }
                            return "";
                        }
                }
            }
        }


        /// <summary>
        /// Checks hsUser first and only then loads the user. Only users that are found get cached,
        /// so an unknown Oid is queried again on each call and yields an empty string.
        /// </summary>
        public static string GetUserName(Guid userOid)
        {
            PLUser plUser = new PLUser();
            if (hsUser == null) hsUser = new Hashtable();
            if (hsUser.Contains(userOid))
                return hsUser[userOid].ToString();
            else
            {
                DEUser deUser = plUser.GetUserByOid(userOid);
                if (deUser != null)
                {
                    hsUser[userOid] = deUser.Name;
                    return deUser.Name;
                }
                else return "";
            }
        }
	}
}
