/*
 * Declares picture records: adding and modifying a DEPicture, deleting by Oid and listing all
 * pictures as an ArrayList.
 */
using System;
using System.Collections;
using Selleno.DraveLio.DEL.Common.Property;
using Selleno.DraveLio.DEL.Resource;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface IPicture
	{
		void AddPicture(DEPicture dePic);

		void ModifyPicture(DEPicture dePic);

		void DeletePicture(Guid PicOid);

        ArrayList GetAllPictures();
	}
}
