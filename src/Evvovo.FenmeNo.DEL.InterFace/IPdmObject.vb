''' <summary>
''' Pdm通用节点属性
''' </summary>
''' <remarks></remarks>
Public Interface IPdmObject
#Region "属性"
    ''' <summary>
    ''' 唯一标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property Oid() As String

    ''' <summary>
    ''' 模型标识
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    ReadOnly Property ClsId() As String
    ''' <summary>
    ''' 名称
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Name() As String

    ''' <summary>
    ''' 1表示可用
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Status() As String

    ''' <summary>
    ''' 创建人
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Creator() As String


    ''' <summary>
    ''' 创建时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property CreateTime() As Date

    ''' <summary>
    ''' 备注
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Remark() As String

#End Region

    ''' <summary>
    ''' 验证名称是否重复，加黑名称不能为空
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function Validate() As Boolean
    ''' <summary>
    ''' 删除数据库对象
    ''' </summary>
    ''' <remarks></remarks>
    Sub Delete()

    ''' <summary>
    ''' 设置默认值
    ''' </summary>
    ''' <remarks></remarks>
    Sub SetDefaultValue()

End Interface
