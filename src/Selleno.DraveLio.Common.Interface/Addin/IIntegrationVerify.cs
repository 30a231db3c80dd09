/*
 * Declares hooks that import and integration code calls on add-ins. They cover 2D batch import of
 * a file against an import-BOM rule, file comparison, and fingerprint capture and matching. They
 * also cover rule-based verification with per-rule settings, and project workflow export and
 * menus.
 */
using System;
using System.Collections;
using System.Data;
using Selleno.DraveLio.DEL.Product;

namespace Selleno.DraveLio.Common.Interface.Addin
{
	public interface I2DBatchImport
	{
		void Process2D(DEImportBom impBom, string filePath, object sender, out object catchItem, out string error);
	}

	public interface ICompareFiles
	{
		void Activate(object sender);

		void Activate(object sender, object args);
	}

	public interface IFingerAddin
	{
		void Init(int state);

		/// <summary>
		/// Subscribers receive the image, its raw bytes and any exception, in the CaptureHandler
		/// shape.
		/// </summary>
		event CaptureHandler OnCapture;

		bool CompareFinger(byte[] source, byte[] target);
	}

	public interface IIntegrationVerify
	{
		void ShowConfigInfo(Guid ruleOid, string ruleName, object sender, object container, Guid userOid);

		void SaveConfigInfo(Guid ruleOid, string ruleName, Guid userOid);

		string GetConfigInfo(Guid ruleOid, string ruleName, Guid userOid);

		/// <summary>
		/// The bool is the verdict; updateItmes returns ImportCashItem entries, each an oid with
		/// attribute name/value pairs.
		/// </summary>
		bool DoVerify(object sender, VerifyEventArgs args, out ImportCashItem[] updateItmes);
	}

	public interface IProjectWorkFlow
	{
		void Export(DataSet ds);

		ArrayList GetMenus(ArrayList projmids);
	}
}
