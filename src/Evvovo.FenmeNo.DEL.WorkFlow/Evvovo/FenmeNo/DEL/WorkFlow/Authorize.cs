/*
 * Exposes the "Authorize" table of a BaseDataSet as typed properties of whichever row CurrentRow
 * selects: Author holds the granting party and Authorized the receiving party, both read and
 * written as strings.
 */
using Microsoft.VisualBasic.CompilerServices;
using Microsoft.VisualBasic;
using System.Data.SqlClient;
using Evvovo.FenmeNo.DEL.Common;
using Evvovo.FenmeNo.DEL.Common.Data;
namespace Evvovo.FenmeNo.DEL.WorkFlow
{
    public class Authorize : BaseDataSet
    {
        const string moduleName = "Class.Authorize";
        /// <summary>
        /// This name is passed to the base constructor and is also the table key every property
        /// indexes, so the two must stay the same.
        /// </summary>
        const string DefDB = "Authorize";
        #region 构造函数
        public Authorize() : base(DefDB)
        {
        }
        #endregion
        #region 授予人
        public string Author
        {
            get
            {
                // A database null in this column comes back as an empty string, because
                // DBNull.ToString() returns "".
                return this.Tables[DefDB].Rows[CurrentRow]["Author"].ToString();
            }
            set
            {
                this.Tables[DefDB].Rows[CurrentRow]["Author"] = value;
            }
        }
        #endregion
        #region 被授予人
        public string Authorized
        {
            get
            {
                return this.Tables[DefDB].Rows[CurrentRow]["Authorized"].ToString();
            }
            set
            {
                this.Tables[DefDB].Rows[CurrentRow]["Authorized"] = value;
            }
        }
        #endregion



    }
}
