/*
 * Creates folders through the remote IFolder2 service, choosing private or public creation from
 * the folder's type code. The three-argument overload builds a DEFolder2 and hands it to the other
 * overload, which returns the same folder object it was given.
 */
using System;

using Selleno.DraveLio.PLL.Common;

using Selleno.DraveLio.Common;
using Selleno.DraveLio.Common.Interface.Product;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// PLFolder 的摘要说明。
	/// </summary>
	public class PLFolder
	{
		#region 远程代理
		public static IFolder2 RemotingAgent
		{
			get
			{
				return RemoteProxy.GetObject(typeof(IFolder2)) as IFolder2;
			}
		}
		#endregion

		public PLFolder()
		{
		}

		public static DEFolder2 CreateFolder(string name,Guid pFolder,char folderType,Guid userOid)
		{
			DEFolder2 folder=new DEFolder2(name,pFolder,folderType);
			return CreateFolder(folder,userOid);
		}

		public static DEFolder2 CreateFolder(DEFolder2 folder,Guid userOid)
		{
			// 'B' and 'P' go to private creation, 'A' and 'C' to public; 'B' and 'A' are rewritten
			// to 'X' before the call, so the returned folder carries 'X'. Any other code creates
			// nothing and returns null.
			switch(folder.FolderType)
			{
				case 'B':
					folder.FolderType='X';
					RemotingAgent.CreatePrivateFolder(userOid,folder);
					break;
				case 'P':
					RemotingAgent.CreatePrivateFolder(userOid,folder);
					break;
				case 'A':
					folder.FolderType='X';
					RemotingAgent.CreatePublicFolder(userOid,folder);
					break;
				case 'C':
					RemotingAgent.CreatePublicFolder(userOid,folder);
					break;
				default:
					return null;
			}
			return folder;
		}

	}
}
