/*
 * Maps the "pdmRelationShip" table of a BaseDataSet onto typed properties for the row at
 * CurrentRow. Each row links a source record and version to a target record and version, with type
 * names, a relation type, a root flag, the step instance the link belongs to, and its creator.
 * String getters trim the stored value, integer getters convert with Conversions.ToInteger, and
 * setters write the value unchanged.
 */
using System;
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Data.SqlClient;

namespace Evvovo.FenmeNo.DEL.WorkFlow
{
    public class PdmRelationShip : Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
    {
        /// <summary>
        /// This name is both the table created by the base constructor and the key every accessor
        /// reads, so changing one breaks the other.
        /// </summary>
        const string DefDB = "pdmRelationShip";
        #region 构造函数
        public PdmRelationShip() : base(DefDB)
        {
        }
        #endregion
        #region 源文件号
        public string Source
        {
            get
            {
                // Only the getter trims: after setting " A01 ", reading Source returns "A01".
                // Strings.Trim removes leading and trailing spaces only.
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Source"]));
            }
            set
            {
                // The value is stored untrimmed, so the row and any save from it keep the original
                // spaces.
                Tables[DefDB].Rows[CurrentRow]["Source"] = value;
            }
        }
        #endregion
        #region 源文件版本
        public int SourceVer
        {
            get
            {
                // Conversions.ToInteger accepts numeric strings such as "3" and rounds fractions
                // to the nearest even number, so 2.5 becomes 2.
                return Conversions.ToInteger(Tables[DefDB].Rows[CurrentRow]["souver"]);
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["souver"] =value;
            }
        }
        #endregion
        #region 源文件类型名称
        public string SourceTypeName
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["soutypename"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["soutypename"] = value;
            }
        }
        #endregion
        #region 目标文件号
        public string Target
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Target"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["Target"] = value;
            }
        }
        #endregion
        #region 目标文件版本
        public int TargetVer
        {
            get
            {
                return Conversions.ToInteger(Tables[DefDB].Rows[CurrentRow]["tarver"]);
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["tarver"] = value;
            }
        }
        #endregion
        #region 目标文件类型名称
        public string TargetTypeName
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["TarTypeName"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["TarTypeName"] = value;
            }
        }
        #endregion
        #region 关联类型
        public int RelationType
        {
            get
            {
                // The relation type is returned as the raw stored integer; no mapping of its
                // values appears here.
                return Conversions.ToInteger(Tables[DefDB].Rows[CurrentRow]["RelType"]);
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["RelType"] = value;
            }
        }
        #endregion
        #region 根关系
        public int IsRoot
        {
            get
            {
                // The root flag is kept as an integer rather than a bool, so callers see whatever
                // number the column holds.
                return Conversions.ToInteger(Tables[DefDB].Rows[CurrentRow]["IsRoot"]);
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["IsRoot"] = value;
            }
        }
        #endregion
        #region 关联所属的工序实例号
        public string StepInstanceId
        {
            get
            {
                // Trimmed like the other identifiers, so padded values from fixed-width columns
                // read back without trailing spaces.
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["StepInstanceId"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["StepInstanceId"] = value;
            }
        }
        #endregion
        #region 创建人
        public string Creator
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Creator"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["Creator"] = value;

            }
        }
        #endregion
    }

}
