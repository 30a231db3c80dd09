/*
 * Reads and writes the rows of the pdmdictionary table that share one dictoid value, which is held
 * in DictionaryType. GetPdmDictionaryRule() loads those rows into the PdmDict array and sets
 * InitDictionary. SetPdmDictionaryRule() writes the whole array back inside one transaction. The
 * remaining methods insert, update or delete single rows directly, outside any transaction. Every
 * SQL string is built by concatenation, with each value passed through SqlText first. Most methods
 * return an empty string on success and the exception message on failure.
 */
using System;
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Evvovo.FenmeNo.Common.Declare;
using Evvovo.FenmeNo.DEL.Common.Data;
using Evvovo.FenmeNo.DEL.Rule;
using Evvovo.FenmeNo.DEL.Common;

namespace Evvovo.FenmeNo.DEL.Dictionary
{
    public class DELDictionary
    {
        //数据字典类型
        private string m_dictionaryType;

        /// <summary>
        /// Every query and delete in this class filters on this value as dictoid, so changing it
        /// after construction changes which rows later calls touch.
        /// </summary>
        public string DictionaryType
        {
            get
            {
                return m_dictionaryType;
            }
            set
            {
                m_dictionaryType = value;
            }
        }

        #region 字段保存
        //设置是系统预定义还是与用户输入
        private string m_userInputSetting;
        //数据字典数组
        private PDMGlobal.PdmDictionary[] m_pdmDict;
        /// <summary>
        /// Only the parameterless GetPdmDictionaryRule sets this flag, and nothing resets it
        /// afterward.
        /// </summary>
        private bool m_initDictionary = false;

        public string UserInputSetting
        {
            get
            {
                return m_userInputSetting;
            }
            set
            {
                m_userInputSetting = value;
            }
        }
        /// <summary>
        /// The array is filled from index 1 and index 0 is never written, and SetPdmDictionaryRule
        /// reads it the same way.
        /// </summary>
        public PDMGlobal.PdmDictionary[] PdmDict
        {
            get
            {
                return m_pdmDict;
            }
            set
            {
                m_pdmDict = value;
            }
        }

        public bool InitDictionary
        {
            get
            {
                return m_initDictionary;
            }
        }
        #endregion

        public DELDictionary()
        {
        }

        public DELDictionary(string dictionaryType)
        {
            m_dictionaryType = dictionaryType;
        }

        /// <summary>
        /// Doubles each single quote so the value can sit inside a quoted SQL literal; for example,
        /// O'Neil becomes O''Neil. A null input returns null, and concatenating null into the query
        /// then gives an empty literal ''.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        #region 指定字典的规则

        //****************************************************************************************
        //功能:获得设定的关系对照表规则
        //输入:无
        //输出:无

        public string GetPdmDictionaryRule()
        {
            int i = 0;
            BaseDataReader bdOpen;
            string strResult = "", strTemp;

            UserOption objUserOption = new UserOption("system", "system");
            // The stored Userinput option is loaded into UserInputSetting as a side effect of
            // loading the rules, before the table is queried.
            m_userInputSetting = objUserOption.GetSingleValue("Userinput");

            strTemp = "SELECT * FROM pdmdictionary where dictoid='" + SqlText(m_dictionaryType) + "'";
            bdOpen = new BaseDataReader(strTemp);

            if (bdOpen.HasRows)
            {
                while (bdOpen.Read())
                {
                    i += 1;
                    // i is incremented before the resize, so the array length is always one more
                    // than the number of rows read; three rows give length 4, with entries at
                    // 1..3. Array.Resize keeps or truncates any existing array instead of creating
                    // a fresh one.
                    Array.Resize(ref m_pdmDict, i + 1);

                    m_pdmDict[i].dictOid = Strings.Trim(bdOpen["dictoid"].ToString());
                    // Column names and field names do not line up: customerName goes to partName,
                    // systemName to docName, remark to objOprate and oper to objDigit.
                    m_pdmDict[i].partName = Strings.Trim(bdOpen["customerName"].ToString());
                    m_pdmDict[i].docName = Strings.Trim(bdOpen["systemName"].ToString());
                    m_pdmDict[i].objOprate = Strings.Trim(bdOpen["remark"].ToString()); //operation
                    m_pdmDict[i].objDigit = Strings.Trim(bdOpen["oper"].ToString()); //digital
                }
                bdOpen.Close();
            }
            else
            {
                bdOpen.Close();
                //将传入变量初始化为 False表示选择失败
                m_initDictionary = false;
                // When no rows match, PdmDict keeps whatever it held before, and the empty return
                // value looks the same as on success, so callers must check InitDictionary.
                return strResult;
            }

            //将传入变量初始化为 True表示选择成功
            m_initDictionary = true;
            strResult = "";
            return strResult;
        }

        /// <summary>
        /// Returns the systemname of the first row whose customername matches, or an empty string
        /// when none does.
        /// </summary>
        public string GetPdmDictionaryRule(string customerName)
        {
            BaseDataReader bdOpen;
            string sql;
            string strResult = "";

            sql = "SELECT * FROM pdmdictionary where dictoid='" + SqlText(m_dictionaryType) + "' and customername = '" + SqlText(customerName) + "'";
            bdOpen = new BaseDataReader(sql);
            if (bdOpen.HasRows)
            {
                bdOpen.Read();
                strResult = Conversions.ToString(bdOpen["systemname"]);
            }
            bdOpen.Close();

            return strResult;
        }

        //****************************************************************************************
        //功能:将设定的关系对照表规则保存到数据库中
        //输入:无
        //输出:无
        public string SetPdmDictionaryRule()
        {
            string sSQL;
            int i;
            string strReturnMsg;

            // The delete and all the inserts below run as one transaction, so a failed insert
            // cancels the delete as well.
            AccessDatabase.StartTransTasks();

            try
            {
                UserOption objUserOption = new UserOption("system", "system");
                objUserOption.SetSingleValue("Userinput", UserInputSetting);

                //先删除表中的指定的类型
                sSQL = "delete from pdmdictionary where dictoid='" + SqlText(m_dictionaryType) + "'";
                // Every row of this type is removed first and then re-inserted from the array, so
                // any row missing from PdmDict is lost.
                AccessDatabase.ExecuteNonQuery(sSQL);

                int upper = Information.UBound(m_pdmDict, 1);
                for (i = 1; i <= upper; i++)
                {
                    // The dictoid of each inserted row comes from the element's own dictOid, not
                    // from m_dictionaryType, even though the delete above was scoped by
                    // m_dictionaryType.
                    sSQL = "insert into pdmdictionary(dictoid,customerName,systemname,remark,oper) values('" + SqlText(m_pdmDict[i].dictOid) + "','" + SqlText(m_pdmDict[i].partName) + "','" + SqlText(m_pdmDict[i].docName) + "','" + SqlText(m_pdmDict[i].objOprate) + "','" + SqlText(m_pdmDict[i].objDigit) + "')";
                    AccessDatabase.ExecuteNonQuery(sSQL);
                }
                AccessDatabase.ExecuteTransTasks();

                strReturnMsg = "";
            }
            catch (Exception ex)
            {
                // On failure the message is returned and the transaction is cancelled; an empty
                // string means the commit was reached.
                strReturnMsg = ex.Message;
                AccessDatabase.CancelTransTasks();
            }
            return strReturnMsg;
        }

        //****************************************************************************************
        //功能:将修改后的关系对照表的制定行数据同步更新到数据库
        //输入:partProp产品属性名称, docProp文档属性名称, relation关系, digital 映射关系数据
        //输出:无
        public string UpdatePdmDictionaryRule(string partProp, string docProp, string relation, string digital)
        {
            string sSQL;
            string strReturnMsg;

            try
            {
                //更新制定行内容
                sSQL = "update pdmdictionary set remark ='" + SqlText(relation) + "',oper = '" + SqlText(digital) + "' where dictoid = '" + SqlText(m_dictionaryType) + "' and customerName ='" + SqlText(partProp) + "' and systemname = '" + SqlText(docProp) + "'";
                AccessDatabase.ExecuteNonQuery(sSQL);

                strReturnMsg = "";
            }
            catch (Exception ex)
            {
                strReturnMsg = ex.Message;
            }
            return strReturnMsg;
        }

        //****************************************************************************************
        //功能:修改模式
        //输入:userInputSetting设置为"Disable"，数据分类字典修改完毕
        //输出:无
        public bool UpdateSystemRelationOption()
        {
            UserOption objUserOption = new UserOption("system", "system");
            // Persists UserInputSetting under the Userinput key of the system/system options and
            // returns the success flag from SetSingleValue, without touching the table.
            return objUserOption.SetSingleValue("Userinput", UserInputSetting);
        }

        //****************************************************************************************
        //功能:初始化时 清空指定pdmdictionary中的值
        //输入:无
        //输出:无
        public string DeletePdmDictionaryRule()
        {
            string sSQL;
            string strReturnMsg;

            try
            {
                //删除表中指定类型的规则
                sSQL = "delete from pdmdictionary where dictoid='" + SqlText(m_dictionaryType) + "'";
                // Runs without a transaction and removes every row of this dictionary type, just
                // like the first step of SetPdmDictionaryRule.
                AccessDatabase.ExecuteNonQuery(sSQL);
                strReturnMsg = "";
            }
            catch (Exception ex)
            {
                strReturnMsg = ex.Message;
            }
            return strReturnMsg;
        }

        //****************************************************************************************
        //功能:添加字典项时 更新该项到数据库
        //输入:partProp产品属性名称,docProp文档属性名称,relation输出字符串,digital 映射关系数据
        //输出:无
        public string AddPdmDictionaryRule(string partProp, string docProp, string relation, string digital)
        {
            string sSQL;
            string strReturnMsg;

            try
            {
                // The row is inserted without checking for an existing row with the same
                // customerName and systemname.
                sSQL = "insert into pdmdictionary(dictoid,customerName,systemname,remark,oper) values('" + SqlText(m_dictionaryType) + "','" + SqlText(partProp) + "','" + SqlText(docProp) + "','" + SqlText(relation) + "','" + SqlText(digital) + "')";
                AccessDatabase.ExecuteNonQuery(sSQL);

                strReturnMsg = "";
            }
            catch (Exception ex)
            {
                strReturnMsg = ex.Message;
            }
            return strReturnMsg;
        }

        //****************************************************************************************
        //功能:删除字典项时 更新该项到数据库
        //输入:partProp产品属性名称,docProp文档属性名称  构造删除语句删除该项
        //输出:无
        public string DeletePdmDictionaryRule(string partProp, string docProp)
        {
            string sSQL;
            string strReturnMsg;

            try
            {
                // Uses the same three-column key as UpdatePdmDictionaryRule, so every row matching
                // that key is removed.
                sSQL = "delete from pdmdictionary where dictoid = '" + SqlText(m_dictionaryType) + "' and customerName ='" + SqlText(partProp) + "' and systemname = '" + SqlText(docProp) + "'";

                AccessDatabase.ExecuteNonQuery(sSQL);

                strReturnMsg = "";
            }
            catch (Exception ex)
            {
                strReturnMsg = ex.Message;
            }
            return strReturnMsg;
        }
        #endregion
    }
}
