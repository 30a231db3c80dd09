namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// 应用程序标识
	/// </summary>
	public enum PLMTerminal
	{
		        //窗口（客户端模块）类型标识
        TiDesk = 0, //PDM数据管理系统
        TiModeler = 1, //PDM产品结构设计器
        TiMessage = 2,//PDM消息服务
        TiIntegrator4ProE = 3, //2D/3D集成系统
        TiIntegrator4UG = 4, //2D/3D集成系统
        TiIntegrator4SolidWorks = 5, //2D/3D集成系统

        TiStandardPart = 6, //标准件库
        Ti2D = 7,       //CAD文件管理器
  	}
}
