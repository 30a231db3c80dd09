namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// 将当前文件之间的关系分类为多种类型	
	/// </summary>
    public enum RelationStructType
    {//对象当前文件之间的关系类型.
        PPM = 0,//表示这是个产品
        PSM = 1,//表示关系是 PSM(产品结构)
        PM = 2,//表示关系是 PM(部件)
        DSM = 3,//表示关系是 DSM(更改结构)
        General = 4,//表示关系是 一般结构
    }
}
