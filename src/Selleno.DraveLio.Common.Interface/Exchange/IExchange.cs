namespace Selleno.DraveLio.Common.Interface.Exchange
{
	/// <summary>
	/// Summary description for Iexchange.
	/// </summary>
	public interface IExchange
	{   
		
		/// <summary>
		/// Converts business items; flag and sender are untyped and their meaning is left to the
		/// implementer.
		/// </summary>
		object[] ExChangeItems(object[] bizItems,object flag,object sender);
		object   ExChangeItem(object bizItem,object flag,object sender);
	}
}
