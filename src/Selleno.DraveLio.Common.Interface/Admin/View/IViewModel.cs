/*
 * Declares the admin contract for view models: list, create, modify and delete them, switch them
 * active, change the locker, detach views, and check for existence, duplicate names and use.
 */
using System;
using System.Data;
using System.Collections;
using Selleno.DraveLio.DEL.Admin.View;


namespace Selleno.DraveLio.Common.Interface.Admin.View
{
	public interface IViewModel
	{
		ArrayList GetAllViewModel();
		void CreateViewModel(DEViewModel deVM);
		void ModelfyViewModel(DEViewModel deVM);
		void DeleteViewModel(Guid vmOid);
        void ActiveViewModelOrNot(Guid vmOid, bool isActive);
        void ChangeVMLocker(Guid vmOid, Guid locker);
        void RemoveViewFromVM(Guid vmOid, Guid viewOid);
        void SaveViewModel(DataSet vm, string oper);
		bool ExistVM(Guid vmOid);
        bool HasSameName(Guid vmOid, string vmName);      
        DataSet GetViewModel(Guid vmOid);
        /// <summary>
        /// Returns a DataSet built from the given one and a list of views.
        /// </summary>
        DataSet FillOldVieInfoTODataSet(DataSet vm, ArrayList viewList);
        bool HasUsedViewModel(Guid VMOid);
        DataSet GetActivedVMByView(Guid viewOid);
	}
}
