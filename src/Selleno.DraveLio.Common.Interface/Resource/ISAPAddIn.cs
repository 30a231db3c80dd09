/*
 * Contract for an add-in that reports a class name and root Guid and runs an operation.
 */
using System;

namespace Selleno.DraveLio.Common.Interface.Resource
{
	public interface ISAPAddIn
	{
		string GetClassName();
		Guid GetRootID();
		/// <summary>
		/// The integer selects the operation; the bool reports its outcome.
		/// </summary>
		bool Execute(int OperType);
	}
}
