/*
 * Declares two calls that take an XmlDocument together with left and right IBizItem objects, each
 * with its own DEPSOption, and flags for attributes, files and relation attributes.
 */
using System.Xml;
using System.Collections;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Product
{
	public interface IDifferOutput
	{
		void DifferOutput(DEDifferStructure differ, XmlDocument xd, ArrayList relLabels,
            bool needAttr, bool needFile, bool needRelAttr,
            IBizItem leftItem, IBizItem rightItem, DEPSOption leftOption, DEPSOption rightOption);

		/// <summary>
		/// Unlike DifferOutput, takes no DEDifferStructure or relation label list.
		/// </summary>
		void OutputDifference(XmlDocument xd, bool needAttr, bool needFile, bool needRelAttr,
            IBizItem leftItem, IBizItem rightItem, DEPSOption leftOption, DEPSOption rightOption);
	}
}
