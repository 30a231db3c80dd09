/*
 * Server contract: Start and Stop, plus Connect returning an untyped connection object that
 * Disconnect takes back.
 */
using System;

namespace Selleno.DraveLio.Common.Interface.Admin.BPM
{
	public interface IBPMServer
	{
		bool Start();
		bool Stop();
		bool Connect(Object UserInfo, out Object MyConnection);
		bool Disconnect(Object MyConnection);
	}// end IBPMServer
}// end namespace
