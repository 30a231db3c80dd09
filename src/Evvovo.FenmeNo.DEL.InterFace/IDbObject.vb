Imports Evvovo.FenmeNo.DEL.Rule
''' <summary>
''' 数据库操作接口
''' </summary>
''' <remarks></remarks>
Public Interface IDbObject

    ''' <summary>
    ''' 加载数据
    ''' </summary>
    ''' <param name="id">唯一标识</param>
    ''' <remarks></remarks>
    Sub DbSelect(ByVal id As String)

    ''' <summary>
    ''' 添加数据
    ''' </summary>
    ''' <remarks></remarks>
    Sub DbAddNew()

    ''' <summary>
    ''' 修改数据
    ''' </summary>
    ''' <remarks></remarks>
    Sub DbUpdate()

    ''' <summary>
    ''' 删除
    ''' </summary>
    ''' <remarks></remarks>
    Sub DbDelete()

End Interface
