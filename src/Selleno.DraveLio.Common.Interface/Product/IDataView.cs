/*
 * Declares DEDataView operations, covering lookup by oid or class name, create, modify, publish
 * and delete, plus composite views passed as DEDataViewBranch and two execute calls. Each execute
 * call takes parameter oids, operators and values as separate arrays and returns a plain object.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IDataView
	{		
		DEDataView GetDataView(Guid dvOid, Guid userOid);

		DEDataView[] GetAllDataViews(Guid userOid);

		DEDataView[] GetDataViews(string className, Guid userOid, bool recursive);

		DEDataView[] GetAvailableDataViews(string className, Guid userOid);

		DEDataViewBranch GetCompositeDataView(Guid dvOid);

		bool IsExistInCompositeDV(Guid dvOid);

		ArrayList GetDVInCompositeDV(Guid dvOid);

		bool IsBranchInCompositeDV(Guid dvOid);

		DEDataView CreateDataView(DEDataView dv, Guid userOid);

		void CreateCompositeDataView(DEDataViewBranch dvb, Guid userOid);

		DEDataView ModifyDataView(DEDataView dv, Guid userOid);

		void ModifyCompositeDataView(DEDataViewBranch dvb, Guid userOid);

		DEDataView PublishDataViews(Guid dvOid, Guid userOid);

		void DeleteDataView(Guid dvOid, Guid userOid);

        object ExecuteDataView(Guid iterOid, string className, Guid dvOid, Guid[] paramOids,
            OperatorType[] paramOpers, object[] paramValues, DEPSOption option, Guid userOid);


        /// <summary>
        /// Takes arrays of iteration oids and class names where ExecuteDataView takes one of each.
        /// </summary>
        object ExecuteDataViewLst(Guid[] iterOids, string[] classNames, Guid dvOid, Guid[] paramOids,
            OperatorType[] paramOpers, object[] paramValues, DEPSOption option, Guid userOid);
    }
}
