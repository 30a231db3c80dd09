/*
 * Exposes rows of two named data tables through typed properties, alongside the standard
 * My-namespace application, computer and settings classes. PdmStandard and FenmeNoStandardCatalog
 * each derive from BaseDataSet and pass their table name to its constructor. Every property reads
 * or writes one column of the row at the base class's CurrentRow, so callers must position
 * CurrentRow on an existing row before any access. String getters trim what they read, while
 * setters store values unchanged.
 */
using Microsoft.VisualBasic;
using Microsoft.VisualBasic.CompilerServices;

namespace My
{
	[global::System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0"), global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
	internal class MyApplication : global::Microsoft.VisualBasic.ApplicationServices.ApplicationBase
	{
		[global::System.Diagnostics.DebuggerNonUserCode]
		public MyApplication()
		{
		}
	}
}
namespace My
{
	[global::System.CodeDom.Compiler.GeneratedCode("MyTemplate", "8.0.0.0"), global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
	internal class MyComputer : global::Microsoft.VisualBasic.Devices.Computer
	{
		[global::System.Diagnostics.DebuggerHidden, global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Never)]
		public MyComputer()
		{
		}
    }
}
namespace My
{
	[global::System.CodeDom.Compiler.GeneratedCode("Microsoft.VisualStudio.Editors.SettingsDesigner.SettingsSingleFileGenerator", "8.0.0.0"), global::System.ComponentModel.EditorBrowsable(global::System.ComponentModel.EditorBrowsableState.Advanced)]	internal sealed class MySettings : global::System.Configuration.ApplicationSettingsBase
	{
		/// <summary>
		/// Built once when the type initializes and wrapped by
		/// ApplicationSettingsBase.Synchronized, so Default hands every caller the same
		/// synchronized instance.
		/// </summary>
		private static MySettings defaultInstance = ((MySettings) (global::System.Configuration.ApplicationSettingsBase.Synchronized(new MySettings())));
		[global::System.Diagnostics.DebuggerNonUserCode]
        public MySettings()
		{
		}
		public static MySettings Default
		{
			get
			{
				return defaultInstance;
			}
		}
	}
}
namespace Evvovo.FenmeNo.DEL.StandardPartIntegration
{
	/// <summary>
	/// Typed view over the "PdmStandard" table; each property maps to exactly one column, indexed
	/// by name on the current row.
	/// </summary>
	public class PdmStandard : Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
	{
		private const string DefDB = "PdmStandard";
        /// <summary>
        /// The table name given to the base must equal DefDB, because every accessor looks up
        /// Tables[DefDB] and would fail if no table by that name exists.
        /// </summary>
        public PdmStandard() : base("PdmStandard")
		{
        }

        public string SoftwareName
		{
			get
			{
				// Reading converts the cell to a string and trims it, but the setter writes the
				// raw value, so storing " A1 " reads back as "A1".
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["SoftWareName"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["SoftWareName"] = value;
			}
		}

		public string PartID
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["PartID"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["PartID"] = value;
			}
		}

		public string InstanceName
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["InstanceName"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["InstanceName"] = value;
			}
		}

		public string PartType
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["PartType"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["PartType"] = value;
			}
		}

		public string DocID
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["DocID"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["DocID"] = value;
			}
		}

		public System.DateTime CreateTime
		{
			get
			{
				// Unlike the string properties, this converts the cell with Conversions.ToDate and
				// does no trimming.
				return Conversions.ToDate(Tables[DefDB].Rows[CurrentRow]["CreateTime"]);
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["CreateTime"] = value;
			}
		}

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
	}
}
namespace Evvovo.FenmeNo.DEL.StandardPartIntegration
{
	public class FenmeNoStandardCatalog : Evvovo.FenmeNo.DEL.Common.Data.BaseDataSet
	{
		private const string DefDB = "FenmeNoStandardCatalog";
        /// <summary>
        /// Same pattern as PdmStandard: DefDB and the base constructor argument name the same
        /// table.
        /// </summary>
        public FenmeNoStandardCatalog() : base("FenmeNoStandardCatalog")
		{
        }

        public string PdmCatalog
		{
			get
			{
				// The column names used here are spelled differently from the property names, so
				// renaming a column means editing these string literals.
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Pdmcatalog"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["Pdmcatalog"] = value;
			}
		}

		public string PdmSubcatalog
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Pdmsubcatalog"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["Pdmsubcatalog"] = value;
			}
		}

		public string PdmSoftwaretype
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Pdmsoftwaretype"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["Pdmsoftwaretype"] = value;
			}
		}

		public string PdmRemark
		{
			get
			{
				return Strings.Trim(Conversions.ToString(Tables[DefDB].Rows[CurrentRow]["Pdmremark"]));
			}
			set
			{
				Tables[DefDB].Rows[CurrentRow]["Pdmremark"] = value;
			}
		}

    }
}
