/*
 * Carries import context into integration hooks. IntergrateEventArgs bundles the import option and
 * rule. VerifyEventArgs adds a captured DataSet for IIntegrationVerify.DoVerify. ImportCashItem
 * gathers attribute name/value pairs for one object oid, and DoVerify hands those items back.
 */
using System;
using System.Data;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Addin
{
	public class IntergrateEventArgs : EventArgs
	{
		private DEImportBom ruleInfo;

		public DEImportBom RuleInfo
		{
			get { return ruleInfo; }
			set { ruleInfo = value; }
		}

		private DEImportOption importOption;

		public DEImportOption ImportOption
		{
			get { return importOption; }
			set { importOption = value; }
		}
 
		public IntergrateEventArgs(DEImportOption importOption, DEImportBom ruleInfo)
		{
			this.importOption = importOption;
			this.ruleInfo = ruleInfo;
		}

        /// <summary>
        /// Shared by all instances rather than stored per instance; being static and not readonly,
        /// any code can reassign it.
        /// </summary>
        public static string ImportOidColumnName = "ImportOidColumnName";
	}


	public class VerifyEventArgs : IntergrateEventArgs
	{
		private DataSet catchResult;

		public System.Data.DataSet CatchResult
		{
			// Get-only, so the DataSet reference is fixed at construction, though its tables can
			// still be edited.
			get { return catchResult; }
		}

		public VerifyEventArgs(DEImportOption importOption, DEImportBom ruleInfo, DataSet catchResult)
			: base(importOption, ruleInfo)
		{
			this.catchResult = catchResult;
		}

	}

	public class ImportCashItem
	{
        private Guid oid;

        public Guid Oid
        {
            get { return oid; }
            set { oid = value; }
        }

        /// <summary>
        /// Returns the live table rather than a copy, so callers can add or remove entries
        /// directly.
        /// </summary>
        public System.Collections.Hashtable AttributeValues
        {
            get { return attributeValues; }
        }

        //属性名、值键值对
        private System.Collections.Hashtable attributeValues = new System.Collections.Hashtable();

        public ImportCashItem(Guid oid)
        {
            this.oid = oid;
        }

        public void AddAttributeValue(string attrname, string value)
        {
            // Indexer assignment overwrites an existing name instead of throwing: adding Name=A
            // then Name=B leaves B. A null name throws.
            attributeValues[attrname] = value;
        }
	}
}
