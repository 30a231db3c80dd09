/*
 * Fetches a business item's SIGNATURE operation records through PLItem.Agent and removes records
 * whose BizId repeats an earlier one. It then wraps the result either as SignatureInfo objects or,
 * for printing, as a DEDownloadSignaturFile that PrintUtil.GetOutputValue reads. getMode is a bit
 * set of 1, 2 and 4, and the six-argument GetProcessSignatures and GetBPMSignInfoItem both pass 7
 * to request all three. The out revision and iteration numbers come straight from the record
 * query.
 */
using System;
using System.Collections;
using Selleno.DraveLio.Common;
using Selleno.DraveLio.DEL.Admin.NewResponsibility;
using Selleno.DraveLio.DEL.Environment;
using Selleno.DraveLio.DEL.Product;
using Selleno.DraveLio.PLL.Admin.LifeCycle;
using Selleno.DraveLio.PLL.Admin.NewResponsibility;
using Selleno.DraveLio.PLL.Environment;
using Selleno.DraveLio.PLL.FileService;

namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 与签名相关的操作
    /// </summary>
    public sealed class SignatureUtil
    {
        public SignatureUtil() { }

        /// <summary>
        /// 获取基础数据对象在历史上的所有签名
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revNum"></param>
        /// <param name="iterNum"></param>
        /// <param name="userOid"></param>
        /// <param name="getMode">1-会签 2-审核 4-其他会签</param>
        /// <param name="newRevNum"></param>
        /// <param name="newIterNum"></param>
        /// <returns></returns>
        public static SignatureInfo[] GetProcessSignatures(Guid masterOid, int revNum, int iterNum, Guid userOid, int getMode, out int newRevNum, out int newIterNum)
        {
            ArrayList arr = new ArrayList();
            // Records are wrapped in query order after duplicates are removed, and each
            // SignatureInfo parses its own remarks.
            ArrayList signs = GetProcessSignsOfReCord(masterOid, revNum, iterNum, userOid, getMode, out newRevNum, out newIterNum);
            SignatureInfo sign;
            foreach (DEBizOpRecord recd in signs)
            {
                sign = new SignatureInfo(recd);
                arr.Add(sign);
            }

            return (SignatureInfo[])arr.ToArray(typeof(SignatureInfo));
        }

        /// <summary>
        /// 获取基础数据对象在历史上的所有签名
        /// </summary>
        /// <param name="masterOid">对象Oid</param>
        /// <param name="newRevNum">指定对象具体的大版本号</param>
        /// <param name="newIterNum">指定对象具体的小版本号</param>
        /// <param name="userOid">当前操作的用户id</param>
        /// <returns>SignatureInfo[]</returns>
        public static SignatureInfo[] GetProcessSignatures(Guid masterOid, int revNum, int iterNum, Guid userOid, out int newRevNum, out int newIterNum)
        {
            ArrayList arr = new ArrayList();
            // 1 + 2 + 4 = 7 selects all three signature kinds.
            int getMode = 7;//1-会签 2-审核 4-其他会签
            ArrayList signs = GetProcessSignsOfReCord(masterOid, revNum, iterNum, userOid, getMode, out newRevNum, out newIterNum);
            SignatureInfo sign;
            foreach (DEBizOpRecord recd in signs)
            {
                sign = new SignatureInfo(recd);
                arr.Add(sign);
            }

            return (SignatureInfo[])arr.ToArray(typeof(SignatureInfo));
        }

        /// <summary>
        /// 获取一个DEBizItem对象在历史上所有的与会签或者审核有关的记录
        /// </summary>
        /// <param name="masterOid"></param>
        /// <param name="revNum"></param>
        /// <param name="iterNum"></param>
        /// <param name="userOid"></param>
        /// <param name="getMode">1-会签 2-审核 4-其他会签</param>
        /// <param name="newRevNum"></param>
        /// <param name="newIterNum"></param>
        /// <returns></returns>
        public static ArrayList GetProcessSignsOfReCord(Guid masterOid, int revNum, int iterNum, Guid userOid, int getMode, out int newRevNum, out int newIterNum)
        {
            ArrayList signs = PLItem.Agent.GetBizOperationRecords(masterOid, revNum, iterNum, "SIGNATURE", userOid, getMode, out newRevNum, out newIterNum);
            //去掉重复的签名
            bool bIsRepeat = false;
            DEBizOpRecord recd1;
            DEBizOpRecord recd2 = null;
            // For each record, the inner loop finds the first later record with the same BizId and
            // passes it to Remove. i is then stepped back, so the same record is checked again and
            // a third copy is caught too. For example, BizIds A, B, A, A become A, B after two
            // removals. An empty or one-record list skips the loop because Count - 1 is below 1.
            for (int i = 0; i < signs.Count - 1; i++)
            {
                recd1 = signs[i] as DEBizOpRecord;
                bIsRepeat = false;
                for (int j = i + 1; j < signs.Count; j++)
                {
                    recd2 = signs[j] as DEBizOpRecord;
                    if (recd1.BizId == recd2.BizId)
                    {
                        bIsRepeat = true;
                        break;
                    }
                }
                if (bIsRepeat)
                {
                    signs.Remove(recd2);
                    i--;
                }
            }

            return signs;
        }


        /// <summary>
        /// 打印需要,获取签名列表 -- 
        /// </summary>
        /// <param name="item"></param>
        /// <param name="user"></param>
        /// <returns></returns>
        public static DEDownloadSignaturFile GetBPMSignInfoItem(DEBusinessItem item, DEUser user)
        {
            int newRevNum;
            int newIterNum;
            int getMode = 1;//1---会签
            getMode += 2;//2---审核
            getMode += 4;//4 - 其他会签
            // The revision and iteration numbers reported back are not used here.
            ArrayList signs =GetProcessSignsOfReCord(item.MasterOid,item.RevNum,item.IterNum,user.Oid,getMode,out  newRevNum,out newIterNum);
            // With no signature records, callers get null instead of an empty
            // DEDownloadSignaturFile.
            if (signs.Count==0)
            {
                return null;
            }
            // The records are stored as raw DEBizOpRecord objects; PrintUtil wraps a matching one
            // in SignatureInfo only when a field is resolved.
            DEDownloadSignaturFile signItem=new DEDownloadSignaturFile();

            signItem.Item = item;
            signItem.SignatureInfos = signs;

            return signItem;
        }
    }
}
