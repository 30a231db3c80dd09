using System;
using Selleno.DraveLio.DEL.Product.Query2;
using Selleno.DraveLio.PLL.Common;

namespace Selleno.DraveLio.PLL.Product2
{
    /// <summary>
    /// 产品结构遍历的方式
    /// </summary>
    public enum TreePosition
    {
        Left = 0,//遍历productId的左子树
        Right,//右子树
        Single,//所有结点
    }
}
