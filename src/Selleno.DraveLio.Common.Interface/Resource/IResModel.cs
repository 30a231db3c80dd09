/*
 * Declares resource models keyed by class Oid: create, update, delete and get a DEResModel, plus
 * GetClassifiedData for a class and attribute name.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Common;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;
using Selleno.DraveLio.DEL.Admin.DataModel;
using Selleno.DraveLio.DEL.Admin.Foundation;
using Selleno.DraveLio.DEL.Foundation.FileService;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface IResModel
	{
		/// <summary>
		/// 新建资源模型
		/// </summary>
		void CreateModel(DEResModel demodel);

		/// <summary>
		/// 更新资源模型
		/// </summary>
		void UpdateModel(DEResModel demodel);

		void DeleteModel(DEResModel demodel);

		DEResModel GetModel(Guid g_clsoid);

        /// <summary>
        /// GetClassifiedData takes class and attribute names, the user, a ResourceTypes value and a
        /// filter string and value, and returns an ArrayList.
        /// </summary>
        ArrayList GetClassifiedData(string clsName, string attrName, Guid userOid,Selleno.DraveLio.COM.Resource.constResource.ResourceTypes restype,string str_filterstr,string str_filterval);
    }
}
