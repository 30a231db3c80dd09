namespace Selleno.DraveLio.PLL.Product2
{
	/// <summary>
	/// ProductStructQuery的位置标识
	/// </summary>
	public enum PSLocation
	{
		/// <summary>
		/// Values are implicit and depend on order, so add new locations only at the end to keep
		/// the existing numbers the same.
		/// </summary>
		NONE = 0,
		Folder,//已正式下达的产品夹
		RevisionList, //图文档修订版本列表
		FolderTree,// 在客户端显示的文件夹树窗口中
		CheckOutFolder,//检出数据的文件夹
		DeleteFolder,//在回收站里
		FolderList,//在产品夹列表中
		RelationTreeRoot,//表示关系树树根
		RelationTreeChild,//表示关系树非根的子结点
		ItemList,//通号对象的列表
		RelationLinkList,
		RelationLinkedList,
		PPCardTemplateList,
		EffectivitySetList,
		EffectivityItemList,
		BPMList,
		BPMForm,
		SearchResult, //搜索界面的搜索结果列表
		StandPartFolder,//库夹
		StandPartFolderList,//库夹列表
		MessageItemList,//消息
		CompareTreeChild,
		CompareTreeRoot,

		//项目计划列表
		ProjectManagerList,
        ProjectTaskManagerList,
        ProjectMyTaskTree,
        ProjectPreTaskList,
        ProjectTaskList,
        ProjectTree,
        ProjectProcessInstanceList,
        ProjectItemList,

	}
}
