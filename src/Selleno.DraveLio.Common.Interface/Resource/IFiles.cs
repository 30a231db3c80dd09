/*
 * Declares file attachments for resource records. Files are added, removed and listed by class ID
 * and record ID, and read by file ID. DEResObj files are saved, or deleted singly or in bulk.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Resource;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Admin.DataModel;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface IFiles
	{
		void AddRecordRelatedFile(Guid classID,Guid recordID,Guid fileID,string fileName);
		void DeleteRecordRelatedFile(Guid fileID);
		DEResourceList GetFilesID(Guid classID,Guid recordID);
		string GetFileByID(Guid classID,Guid recordID,Guid fileID);
		DEResourceList GetFileNames(Guid classID,Guid recordID);
        /// <summary>
        /// GetAllFiles has overloads for one record ID and for an ArrayList of objects.
        /// DeleteResFile likewise takes one Oid or an ArrayList.
        /// </summary>
        ArrayList GetAllFiles(Guid recordID);
        ArrayList GetAllFilesOfCls(Guid clsOid);
        void SaveResFile(DEResObj res);
        ArrayList GetAllFiles(ArrayList objList);
        void DeleteResFile(Guid resOid);
        void DeleteResFile(ArrayList resList);
    }
}
