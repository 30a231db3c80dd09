/*
 * Declares resource folders and prin entries. Folders are created, updated and deleted, and all
 * folders are read as a DataSet, with an overload per user. Prin entries are listed, created, and
 * deleted by Oid or by resource Oid. HasResObject checks a class Oid.
 */
using System;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;
using System.Data;
namespace Selleno.DraveLio.Common.Interface.Resource
{
    public interface IResFolder
    {
        void CreateFolder(DEResFolder folder);

        void UpdateFolder(DEResFolder folder);

        DataSet GetAllFolders();

        void DeleteFolder(Guid folderOid);

        DataSet GetAllPrin();

        void CreatePrin(DEResPrin resPrin);

        void DeletePrin(Guid oid);

        void DeletePrinbyResOid(Guid ResOid);

        bool HasResObject(Guid classOid);
        DataSet GetAllFolders(Guid userOid);
    }
}
