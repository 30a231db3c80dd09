' Holds a workflow's TStep objects in a VB Collection keyed by step id. Add builds a new step with
' defaults and positions it, while addItem stores an existing step. Item looks a step up by key
' and returns Nothing when the key is absent. Clear swaps in an empty collection, and Dispose
' drops the collection reference.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.WorkFlow


''' <summary>
''' 流程操作步骤集合类
''' </summary>
''' <remarks>
''' </remarks>
Public Class TSteps
    Implements IEnumerable, IDisposable

    ''' <summary>
    ''' 模块名
    ''' </summary>
    ''' <remarks></remarks>
    Const moduleName As String = "Class.TSteps"

    ''' <summary>
    ''' 查找回路时步骤和连线的搜索标记（Tag），2 表示死路
    ''' </summary>
    Public Enum EnumTag
        ''' <summary>
        ''' HasCycle's value 3 is WasSearched (1) combined with the bit for 2.
        ''' </summary>
        NotSearched = 0
        WasSearched = 1
        HasCycle = 3
    End Enum

#Region "  成员变量定义 "

    ''' <summary>
    ''' 集合本身
    ''' </summary>
    ''' <remarks></remarks>
    Private m_Collection As New Collection

#End Region

#Region "  实现方法 "

    ''' <summary>
    ''' 获得集合枚举器
    ''' </summary>
    ''' <returns>集合枚举器</returns>
    ''' <remarks></remarks>
    Public Function GetEnumerator() As System.Collections.IEnumerator Implements System.Collections.IEnumerable.GetEnumerator
        Return m_Collection.GetEnumerator
    End Function

#End Region

#Region "  实现属性 "

    ''' <summary>
    ''' 返回集合中指定项
    ''' </summary>
    ''' <param name="vntIndexKey">序号或关键值</param>
    ''' <value>操作步骤类</value>
    ''' <remarks></remarks>
    Default Public ReadOnly Property Item(ByVal vntIndexKey As String) As TStep
        Get
            ' Because the argument is a String, the lookup is by key, not by position. A missing
            ' key gives Nothing rather than an exception.
            If m_Collection.Count = 0 OrElse (Not m_Collection.Contains(vntIndexKey)) Then Return Nothing
            Return m_Collection(vntIndexKey)
        End Get
    End Property

    ''' <summary>
    ''' 返回集合中项总数
    ''' </summary>
    ''' <returns>项总数</returns>
    ''' <remarks></remarks>
    Public ReadOnly Property Count() As Integer
        Get
            Return m_Collection.Count
        End Get
    End Property

#End Region


#Region "  外部操作方法 "

    ''' <summary>
    ''' 添加操作步骤类
    ''' </summary>
    ''' <param name="shortId">短标识</param>
    ''' <param name="name">操作步骤名</param>
    ''' <param name="workflow">所属流程</param>
    ''' <param name="description">操作步骤描述</param>
    ''' <param name="left">位置横</param>
    ''' <param name="top">位置纵</param>
    ''' <returns>已添加类</returns>
    ''' <remarks></remarks>
    Public Function Add(ByRef shortId As String, ByRef name As String, ByRef workflow As String, ByRef description As String, _
                        Optional ByRef left As Integer = 0, Optional ByRef top As Integer = 0) As TStep

        Dim curobj As New TStep, userOpt As String
        With curobj
            .Name = name
            .Workflow = workflow
            .ShortId = shortId
            .Description = description
            ' Entry, Success and Failure get the Nothing process mode; every other short id gets
            ' replica.
            If shortId = "Entry" Or shortId = "Success" Or shortId = "Failure" Then
                .Process = WfMgr.ObjectProcessEnum.[Nothing]
            Else
                .Process = WfMgr.ObjectProcessEnum.replica
            End If
            .Selected = False
            .Argument = "2"
            ' The default estimated cost time comes from the system-level option "stpovertime". An
            ' empty value gives 0, and "45" gives 45. CShort throws on text that is not numeric or
            ' falls outside -32768..32767.
            userOpt = BrlCommFunc.GetUserOption("system", "system", "stpovertime")
            If userOpt = "" Then
                .EstCostTime = 0
            Else
                .EstCostTime = CShort(userOpt)
            End If
            ' The step is keyed by its id. Collection.Add throws if that key is already present,
            ' so a duplicate id never replaces a stored step.
            .Move(left, top)
            m_Collection.Add(curobj, .id)
        End With
        Return curobj
    End Function

    Public Sub addItem(ByVal workStep As TStep)
        m_Collection.Add(workStep, workStep.id)
    End Sub

    ''' <summary>
    ''' The caller's key may differ from workStep.id, in which case Item(workStep.id) will not find
    ''' this step.
    ''' </summary>
    Public Sub addItem(ByVal workStep As TStep, ByVal stepID As String)
        m_Collection.Add(workStep, stepID)
    End Sub

    ''' <summary>
    ''' 删除指定集合中的类
    ''' </summary>
    ''' <param name="vntIndexKey">序号或关键值</param>
    ''' <remarks></remarks>
    Public Sub Remove(ByRef vntIndexKey As String)
        ' Unlike Item, removing a key that is not present throws.
        m_Collection.Remove(vntIndexKey)
    End Sub

    ''' <summary>
    ''' 清除所有已添加步骤
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Clear()
        ' Replacing the collection leaves any enumerator already taken from the old one still
        ' walking the old items.
        m_Collection = New Collection()
    End Sub

#End Region

#Region "  IDisposable Support "

    ''' <summary>
    ''' 成员是否已释放
    ''' </summary>
    ''' <remarks></remarks>
    Private disposedValue As Boolean = False

    ''' <summary>
    ''' 释放所有占用资源
    ''' </summary>
    ''' <param name="disposing"></param>
    ''' <remarks></remarks>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The flag is set even when disposing is False, so any later call does nothing.
        If Not Me.disposedValue Then
            If disposing Then
                ' 释放所有占用资源
                Me.m_Collection = Nothing
            End If

        End If
        Me.disposedValue = True
    End Sub

    ' Visual Basic 添加此代码以正确实现处置模式。
    Public Sub Dispose() Implements IDisposable.Dispose
        ' 不要更改此代码。请将清理代码置于上面的 Dispose(ByVal disposing As Boolean) 中。
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub

#End Region

End Class
