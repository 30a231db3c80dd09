/*
 * Declares the event registry and subscription contract: reading operations (all, per event class,
 * or BPM process operations), and finding, adding, modifying, updating and deleting subscriptions
 * by item, event class and operation, or by user.
 */
using System;
using Selleno.DraveLio.DEL.Event;
using Selleno.DraveLio.DEL.Admin.BPM;

namespace Selleno.DraveLio.Common.Interface.Event
{
	/// <summary>
	/// Summary description for IEvent.
	/// </summary>
	public interface IEvent
	{
		//注册中心功能
		DEOperation GetAllOperation();
		DELBPMEntityList GetAllProcessOperations();
		DEOperation GetOperationByClass(string eventClass);

		//双向订阅
		DESubscription GetSubscriptionByItemClassOp(Guid itemOid, string eventClass, string operation);
		DESubscription GetSubscriptionByUser(Guid uid);
		void DeleteSubscription(DESubscription sub);
		void AddSubscription(DESubscription sub);	
		void ModifySubscription(DESubscription sub);
		void UpdateSubscription(DESubscription sub);

		//Operation Config
		void UpdateOperations(DEOperation op);
	}
}
