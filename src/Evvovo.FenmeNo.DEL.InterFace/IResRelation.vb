''' <summary>
''' 资源关联
''' </summary>
''' <remarks></remarks>
Public Interface IResRelation
#Region "属性"
    ''' <summary>
    ''' 第一节点
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ObjectOne() As String

    ''' <summary>
    ''' 第二节点
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property ObjectTwo() As String

#End Region
    ''' <summary>
    ''' 判断关联是否存在
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function HasRelation() As Boolean

    ''' <summary>
    ''' 获取关联上的所有节点
    ''' </summary>
    ''' <param name="arr">节点数组</param>
    ''' <remarks></remarks>
    Function GetTwoObject(ByRef arr As String()) As Boolean

    ''' <summary>
    ''' 获取关联上的所有节点
    ''' </summary>
    ''' <param name="arr">节点数组</param>
    ''' <remarks></remarks>
    Function GetOneObject(ByRef arr As String()) As Boolean

    ''' <summary>
    ''' 删除关联
    ''' </summary>
    ''' <remarks></remarks>
    Sub DeleteRelation()
    ''' <summary>
    ''' 创建关联
    ''' </summary>
    ''' <remarks></remarks>
    Sub CreateRelation()
    ''' <summary>
    ''' 更新关联
    ''' </summary>
    ''' <remarks></remarks>
    Sub UpdateRelation()
End Interface
