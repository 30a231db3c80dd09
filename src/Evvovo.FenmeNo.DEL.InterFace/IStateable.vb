Imports Evvovo.FenmeNo.DEL.Rule

''' <summary>
''' 状态变迁接口
''' </summary>
''' <remarks></remarks>
Public Interface IStateable

#Region "属性"
    ''' <summary>
    ''' 状态
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property State() As String

    ''' <summary>
    ''' 开始时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property StartTime() As Date

    ''' <summary>
    ''' 预期完成时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property EstEndTime() As String

    ''' <summary>
    ''' 完成时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property EndTime() As String


    ''' <summary>
    ''' Takes a message and returns a Boolean. StartTime is a Date, while EstEndTime and EndTime are
    ''' strings.
    ''' </summary>
    Function TransformState(ByVal msg As String) As Boolean

    ''' <summary>
    ''' Callers may omit otherConditions, which then defaults to an empty string.
    ''' </summary>
    Function AvailableTransform(Optional ByVal otherConditions As String = "") As StateTransform

#End Region

End Interface
