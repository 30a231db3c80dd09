/*
 * Exposes one row of a data set's "syslog" table as typed string properties. The row is chosen by
 * the inherited CurrentRow index. Each getter reads one column of that row and each setter writes
 * it back, so callers move or add the current row before reading or writing fields.
 */
using Evvovo.FenmeNo.DEL.Common.Data;

namespace Evvovo.FenmeNo.DEL.SystemLog
{
    // 模板扩充,指如何操作数据库表架构
    public class SysLog : BaseDataSet
    {
        /// <summary>
        /// Every property looks up its table by this name, while the constructor passes the same
        /// name to the base class as its own literal.
        /// </summary>
        private const string defDB = "syslog";

        public SysLog() : base("syslog") { }

        public string LogUser
        {
            get
            {
                // ToString turns a database null cell into an empty string, and an out-of-range
                // CurrentRow makes Rows throw instead of returning a value.
                return Tables[defDB].Rows[CurrentRow]["who"].ToString();
            }
            // The setter writes only to the in-memory row.
            set { Tables[defDB].Rows[CurrentRow]["who"] = value; }
        }

        public string logComputer
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["atwhere"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["atwhere"] = value; }
        }

        public string logTime
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["atwhen"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["atwhen"] = value; }
        }

        public string OperateName
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["opname"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["opname"] = value; }
        }

        public string OperateObjType
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["opobjtype"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["opobjtype"] = value; }
        }

        public string OperateObjId
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["opobjid"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["opobjid"] = value; }
        }

        public string OperateObjName
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["opobjname"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["opobjname"] = value; }
        }

        public string OperateResult
        {
            get
            {
                return Tables[defDB].Rows[CurrentRow]["result"].ToString();
            }
            set { Tables[defDB].Rows[CurrentRow]["result"] = value; }
        }

    }
}
