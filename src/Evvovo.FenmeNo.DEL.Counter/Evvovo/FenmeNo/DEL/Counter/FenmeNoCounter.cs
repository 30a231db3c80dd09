/*
 * Exposes the columns of one row in the data set's "FenmeNoCounter" table as properties, with the
 * row chosen by the inherited CurrentRow. Each getter reads the field when it is called and each
 * setter writes straight into that row, so moving CurrentRow changes which record every property
 * reads and writes.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;
using Evvovo.FenmeNo.DEL.Common.Data;

namespace Evvovo.FenmeNo.DEL.Counter
{
    public class FenmeNoCounter : BaseDataSet
    {
        /// <summary>
        /// The same name goes to the base constructor and serves as the key into Tables, so the two
        /// always agree.
        /// </summary>
        private const string DefDB = "FenmeNoCounter";

        public FenmeNoCounter()
            : base(DefDB)
        {
        }

        public string CounterID
        {
            get
            {
                // Trim strips surrounding spaces only on read; the setter stores the value as
                // given.
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["CounterID"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["CounterID"] = value;
            }
        }

        public string CounterPrefix
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["CounterPrefix"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["CounterPrefix"] = value;
            }
        }

        public string CounterMax
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["CounterMax"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["CounterMax"] = value;
            }
        }

        public int IsContinue
        {
            get
            {
                // This field is converted to an integer rather than trimmed as text, so it must
                // hold something that Conversions.ToInteger accepts.
                return Conversions.ToInteger(Tables[DefDB].Rows[CurrentRow]["IsContinue"]);
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["IsContinue"] = value;
            }
        }

        public string Remark
        {
            get
            {
                return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Remark"]));
            }
            set
            {
                Tables[DefDB].Rows[CurrentRow]["Remark"] = value;
            }
        }
    }
}
