/*
 * Declares management of DEFolder2 folders and the shortcuts they hold: rename, create private or
 * public folders, copy, delete, list top-level and sub folders, restore items from a recycle bin,
 * and walk the folder hierarchy. A single shortcut is named by three oids, mOid, rOid and iOid,
 * while bulk calls pass shortcuts in an ArrayList. Batch calls hand back an out Hashtable result
 * besides any return value.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
    public interface IFolder2
    {
		#region 重命名、建文件夹、删除、重排

		void RenameFolder(Guid userOid, Guid folderOid, string folderName);

		void CreatePrivateFolder(Guid userOid, DEFolder2 folder);

		void CreatePublicFolder(Guid userOid, DEFolder2 folder);

		void DeleteFolder(Guid userOid, Guid folderOid, bool deleteComplete);

		void DeleteFolders(Guid userOid, ArrayList folderOids, out Hashtable result, bool deleteComplete);

		DEFolder2 CopyFolder(Guid userOid, Guid srcOid, Guid parentOid);

		/// <summary>
		/// Overload that also takes a new folder name and flags for cloning, shortcuts and
		/// permissions.
		/// </summary>
		DEFolder2 CopyFolder(Guid userOid, Guid srcOid, Guid parentOid, string strFolderName, bool isClone, bool isHasShortCut, bool isHasPerm);

        ArrayList CopyFolders(Guid userOid, ArrayList srcOids, Guid parentOid, out Hashtable result);

        ArrayList CopyFolders(Guid userOid, ArrayList srcOids, Guid parentOid, bool isHasShortCut, bool isHasPerm, out Hashtable result);

        /// <summary>
        /// Takes the replace flag with a whole shortcut list; CreateShortCut below takes one
        /// shortcut as mOid, rOid and iOid.
        /// </summary>
        DEFolder2 CreateShortCuts(Guid userOid, Guid folderOid, ArrayList shortCuts, bool replace);

        DEFolder2 CreateShortCut(Guid userOid, Guid folderOid, Guid mOid, Guid rOid, Guid iOid, bool replace);

        DEFolder2 DeleteShortCuts(Guid userOid, Guid folderOid, ArrayList shortcuts, bool deleteComplete);

        DEFolder2 DeleteShortCut(Guid userOid, Guid folderOid, Guid mOid, Guid rOid, Guid iOid, bool deleteComplete);

        #endregion

        #region 获取

        ArrayList GetAllTopFolders(Guid userOid);

        ArrayList GetTopFolders(Guid userOid, bool isPublic);

        ArrayList GetSubFolders(Guid userOid, Guid folderOid);

        DEFolder2 GetFolder(Guid folderOid);

        DEFolder2 GetFolder(Guid parentOid, string name);

        ArrayList GetFolders(Guid userOid, ArrayList folderOids);

        /// <summary>
        /// Takes a host name besides the folder and user oids, and returns the path as a string.
        /// </summary>
        string GetFolderWorkingPath(Guid folderOid, Guid userOid, string hostName);

        bool IsPublicFolder(Guid folderOid);

        #endregion

        #region 彻底删除

        /// <summary>
        /// Calls under this heading take no deleteComplete flag, unlike DeleteFolder and
        /// DeleteShortCuts above.
        /// </summary>
        void DeleteShortCutsComplete(Guid userOid, ArrayList shortCuts);

        void DeleteFoldersComplete(Guid userOid, ArrayList folderOids, out Hashtable result);

        void DeleteFolderComplete(Guid userOid, Guid folderOid);

        void DeleteShortCutComplete(Guid userOid, Guid folderOid, Guid mOid, Guid rOid, Guid iOid);

		void DeleteRecycleShortCut(Guid userOid, Guid folderOid, Guid mOid, Guid rOid, Guid iOid);

		void DeleteRecycleShortCuts(Guid userOid, ArrayList shortCuts);

		#endregion

		#region 回收站的文件夹和快捷方式

		/// <summary>
		/// 恢复回收站中的文件夹
		/// </summary>
		ArrayList ReBackFolders(Guid userOid, ArrayList folderOids, int option, out Hashtable result);

        /// <summary>
        /// 恢复回收站中的文件夹
        /// </summary>
        Guid ReBackFolder(Guid folderOid, Guid userOid, int option);

        /// <summary>
        /// The option argument is a plain int, as in ReBackFolders and ReBackFolder.
        /// </summary>
        ArrayList ReBackShortCuts(Guid userOid, ArrayList Shorts, int option, out Hashtable result);

        ArrayList GetDeleteFolers(Guid userOid);

        ArrayList GetDeleteShortCuts(Guid userOid);

        #endregion

        /// <summary>
        /// Takes only a folder oid and returns a DEFolder2 rather than a bool.
        /// </summary>
        DEFolder2 IsExistSameNameFolder(Guid folerOid);

		bool IsExistSubItem(Guid folderOid, Guid masterOid);
	
        /// <summary>
        /// A single isPublic flag applies to the whole folder list.
        /// </summary>
        void CreateFolders(Guid userOid, ArrayList folders, bool isPublic, out Hashtable result);

        /// <summary>
        /// The two overloads differ only in the last argument: an isStandPart flag or a class name.
        /// </summary>
        ArrayList GetShortCuts(Guid folderOid, Guid userOid, bool recursive, BizItemMode mode, bool isStandPart);

        ArrayList GetShortCuts(Guid folderOid, Guid userOid, bool recursive, BizItemMode mode, string clsName);

        bool HasRecylceItems(Guid userOid);

        void IsExsitShortCuts(Guid folderOid, Guid userOid, ArrayList shortCuts, out Hashtable result);

		void SetFolderEffectivty(Guid folderOid, Guid userOid, RevisionEffectivityWay folderEffway, int option);
	
		/// <summary>
		/// Navigation helpers from here on take no user oid.
		/// </summary>
		DEFolder2 GetFolderByOid(Guid folderId);
		ArrayList GetRootFolder();
		DEFolderTree GetFolderTree(DEFolder2 rootFolder);
		/// <summary>
		/// GetAncestorFolder and GetAllChildrenFolder each accept either a DEFolder2 or its oid.
		/// </summary>
		ArrayList GetAncestorFolder(DEFolder2 deFolder);
		ArrayList GetAncestorFolder(Guid folderOid);
		ArrayList GetAllChildrenFolder(DEFolder2 deFolder);
		ArrayList GetAllChildrenFolder(Guid folderOid);
    }
}
