using System;
using System.Collections;
using Selleno.DraveLio.DEL.Environment;

namespace Selleno.DraveLio.Common.Interface.Environment
{
    /// <summary>
    /// IFileType 的摘要说明。
    /// </summary>
    public interface IFileType
    {
        /// <summary>
        /// Contract for file types and how they relate to browsers, markup tools, editors, classes
        /// and other file types.
        /// </summary>
        ArrayList GetAllFileTypes();
        DEFileType GetFileType(Guid fileType);
        ArrayList GetBrowserByFileType(Guid fileTypeOid);
        ArrayList GetMarkupToolByFileType(Guid fileTypeOid);
        /// <summary>
        /// Each modified flag tells the implementation whether its related list should be applied;
        /// a false flag leaves that list unused.
        /// </summary>
        bool Create(DEFileType fileType, ArrayList relatedFileTypes, bool ftRelatModified,
            ArrayList selectedEditors, bool editorModified);
        bool Modify(DEFileType fileType, ArrayList relatedFileTypes, bool ftRelatModified,
            ArrayList selectedEditors, bool editorModified);
        /// <summary>
        /// Deletion takes the operator name together with the file type OID.
        /// </summary>
        bool Delete(string oper, Guid fileTypeOid);
        bool CreatRFileType2Browser(Guid fileTypeOid, Guid browserOid, string creator);
        bool DelRFileType2Browser(Guid fileTypeOid, Guid browserOid);
        /// <summary>
        /// Looks up by file postfix and returns a list, because one postfix can match several file
        /// types.
        /// </summary>
        ArrayList GetFileType(string postfix);
        ArrayList GetRelatedFileTypes(Guid leftFtOid);
        ArrayList GetRelatedFileTypes(string fileType);
        /// <summary>
        /// Replaces the set of classes that use the given file type with classLst.
        /// </summary>
        void SetFileType2Class(Guid fileTypeOid, ArrayList classLst);
        ArrayList GetRelatedClsByFileType(Guid filrTypeOid);

        /// <summary>
        /// Gets the right classes.
        /// </summary>
        /// <param name="postfix">The postfix.</param>
        /// <returns></returns>
        ArrayList GetRightClass(string postfix);

        /// <summary>
        /// Gets the editors by the give file type.
        /// </summary>
        /// <param name="fileTypeOid">The given file type oid.</param>
        /// <returns></returns>
        ArrayList GetEditorByFileType(Guid fileTypeOid);

        /// <summary>
        /// Gets file type names of files.
        /// </summary>
        /// <param name="ftOids">The file type oids of files.</param>
        /// <returns></returns>
        Hashtable GetFileTypeNames(ArrayList ftOids);
        /// <summary>
        /// Update the items associate file type of file has changed
        /// </summary>
        /// <param name="ftOid"></param>
        /// <param name="userOid"></param>
        /// <returns></returns>
        int UpdateItemsFileType(Guid ftOid, Guid userOid);
    }
}
