/*
 * Declares DEClassFormula operations: fetch by oid, list by class name with an optional recursive
 * flag, create, modify and delete, each with a user oid.
 */
using System;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IClassFormula
	{
		DEClassFormula GetClassFormula(Guid clsFormulaOid, Guid userOid);

		DEClassFormula[] GetClassFormulas(string className, Guid userOid, bool recursive);

		DEClassFormula CreateClassFormula(DEClassFormula clsFormula, Guid userOid);

		DEClassFormula ModifyClassFormula(DEClassFormula clsFormula, Guid userOid);

		void DeleteClassFormula(Guid clsFormulaOid, Guid userOid);
	}

}
