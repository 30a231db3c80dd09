/*
 * Declares an add-in contract that checks a Type and hands back an object.
 */
using System;

namespace Selleno.DraveLio.Common.Interface.Product
{
    /// <summary>
    /// IBusFrameWork Addin
    /// </summary>
    public interface IBusFrameWorkAddin
    {
        bool IsBusFrameWork(Type busType);
        object GetBusFrameWorkObject();
    }
}
