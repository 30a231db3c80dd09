/*
 * Defines add-in contracts. One is a registry of add-in records and their files, keyed by Guid
 * oids. The rest are small roles an add-in can take on: install, configuration, start and stop,
 * event hookup, and exporting remoting types. Most registry calls also take the acting user's oid.
 */
using System;
using System.Collections;
using System.Runtime.Remoting;
using Selleno.DraveLio.DEL.Addin;

namespace Selleno.DraveLio.Common.Interface.Addin
{
	public interface IAddin
	{
		void InsertAddinFiles(DEAddinReg addinfo, ArrayList addinfile, Guid useroid);

		void AddinSvcDeploy(DEAddinReg addinfo, Guid useroid);

		ArrayList GetAddinFiles(Guid oid, int loc, Guid useroid);

		ArrayList GetAddinFiles(Guid oid, Guid useroid);

		void DelAddin(Guid oid, Guid useroid);

		ArrayList GetAllAddins(Guid useroid);

		ArrayList GetAddinByModule(int module, Guid useroid);

		DEAddinReg GetAddinByOid(Guid oid, Guid useroid);

		void UpdateAddinStatus(Guid oid, int addinStatus);

		void UpdateAddin(DEAddinReg addinfo, ArrayList delFileOids, ArrayList addFiles, Guid userOid);

		ArrayList GetAllModules(Guid userOid);
	}

	public interface IAddinClientInstall
	{
		void About();

		void Install();

		void Uninstall();
	}

	public interface IAddinServiceEntry
	{
		/// <summary>
		/// Each .NET Remoting entry pairs a type with a URI and an activation mode.
		/// </summary>
		WellKnownServiceTypeEntry[] RemoteTypes
		{
			get;
		}
	}

	public interface IAutoExec
	{
		void Init();

		void UnInit();
	}

	public interface IConfigurableAddin
	{
		void Config();
	}

	public interface IEventConnector
	{
		void ConnectEvent();
	}

	public interface ISystemClientAddin
	{
		void Config();

		void Activate();
	}
}
