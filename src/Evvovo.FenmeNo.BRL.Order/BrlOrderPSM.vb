' Keeps an order's own copy of a parent part's child-part list in the prdphotopsm table, where
' each row stores only how the order differs from the standard list in parttopart. SaveOrerPSM
' takes the added, removed and quantity-changed children from the UI and runs three passes inside
' one global transaction. Each pass either writes a new difference row or cancels or adjusts an
' earlier one through CreateOrderPSM, UpdateOrderPSM and DeleteOrderPSM. Status 1 marks an added
' child, 2 a removed child and 3 a changed quantity. GetOrderPSM and GetOrderAllPSM read these
' rows back, and GetPartNumber supplies the standard quantity they are compared against.
Option Strict Off
Option Explicit On

Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Order
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Viewtype
Imports Evvovo.FenmeNo.Common.Resource

Public Class BrlOrderPSM

#Region "订单部件结构清单"
    ''' <summary>
    '''     复制订单部件结构清单
    ''' </summary>
    ''' <param name="orderId1">复制来源</param>
    ''' <param name="orderId2">复制去向</param>
    Public Shared Function CopyOrderPsm(ByVal orderId1 As String, ByVal orderId2 As String) As String
        Dim strSql As String

        ' Copies every row of orderId1 with photoid replaced by orderId2 in a single
        ' insert-select, keeping serial, status and viewtype. It runs outside any transaction
        ' started here and always returns an empty string.
        strSql = "insert into prdphotopsm " & _
            "select '" & QuoteSql(orderId2) & "',superid,superver,subid,subver,subnum,serial,status,viewtype from prdphotopsm where photoid='" + QuoteSql(orderId1) & "'"
        AccessDatabase.ExecuteNonQuery(strSql)

        Return ""
    End Function

    ''' <summary>
    '''     获取订单部件结构清单
    ''' </summary>
    ''' <param name="orderId">订单号</param>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <returns>子部件信息草集合 (子部件编号，子部件版本，数量，状态）</returns>
    Public Shared Function GetOrderPSM(ByVal orderId As String, _
                ByVal superId As String, ByVal superVer As Integer, ByVal viewtype As Integer) As Collection
        ' Each item is a four-element string array: subid, subver, subnum, status. An order with
        ' no matching rows yields an empty collection.
        Dim psmCol As New Collection
        Dim data As New OrderPSM

        '按顺序输出，使数据库中的顺序可以优化
        data.DbSelect("where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
            "' and superver=" & superVer & " and viewtype=" & viewtype & " order by serial")
        Do Until data.EOF
            Dim str() As String
            ReDim str(3)
            str(0) = data.SubId
            str(1) = data.SubVer.ToString
            str(2) = data.SubNum.ToString
            str(3) = data.Status.ToString
            psmCol.Add(str)

            data.MoveNext()
        Loop

        Return psmCol
    End Function

    Public Shared Function GetOrderAllPSM(ByVal orderId As String, ByVal viewtype As Integer) As BaseDataSet
        Dim strSql As String
        Dim dataSet As BaseDataSet

        ' The join keeps only rows whose subid/subver pair exists in partrevision, so each row
        ' also carries that revision's columns. viewtype is left unqualified, so it must resolve
        ' to a single column across the two tables.
        strSql = "SELECT prdphotoPSM.*,partrevision.* " & _
                 "FROM prdphotoPSM ,partrevision WHERE prdphotoPSM.photoid = '" & QuoteSql(orderId) & "'" & _
                 " and prdphotopsm.subid=partrevision.id and prdphotopsm.subver=partrevision.version and viewtype=" & viewtype
        dataSet = New BaseDataSet("prdphotopsm")
        dataSet.DbSelectFullSql(strSql, BaseDataSet.SelectType.SortNull)
        'sort null
        Return dataSet
    End Function

    ''' <summary>
    '''     保存订单部件结构清单
    ''' </summary>
    ''' <param name="orderId">订单号</param>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <param name="addSubParts">新增的子部件数组 (子部件编号，子部件版本，数量，结构对应号）</param>
    ''' <param name="delSubParts">删除的子部件数组 (子部件编号，子部件版本，数量，结构对应号）</param>
    ''' <param name="numSubParts">数量不同的子部件数组 (子部件编号，子部件版本，数量，结构对应号）</param>
    ''' <returns>错误信息</returns>
    ''' <remarks>将订单部件结构清单与原始部件结构清单进行比较，保存有差异的子部件</remarks>
    Public Shared Function SaveOrerPSM(ByVal orderId As String, _
                        ByVal superId As String, ByVal superVer As Integer, ByVal viewtype As Integer, _
                        ByVal addSubParts(,) As String, ByVal delSubParts(,) As String, _
                        ByVal numSubParts(,) As String) As String
        Dim data As New OrderPSM
        Dim i As Integer
        Dim serial As Integer

        '获取视图类型组
        Dim viewtypeCol As Collection = Define.g_View.GetAutoViewtypeCol1(viewtype)

        ' All three passes share one transaction, so a failure anywhere, including a bad number in
        ' the string arrays, undoes the whole save.
        AccessDatabase.StartGlobalTransaction()
        Try
            '前期增加的子件
            For i = 0 To UBound(addSubParts, 2)
                If addSubParts(0, i) <> "" Then
                    data.DbSelect(" where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
                        "' and superver=" & superVer & " and subid='" & QuoteSql(addSubParts(0, i)) & "' and viewtype=" & viewtype)
                    ' No row yet means the child is newly added against the standard list.
                    If data.EOF Then
                        '子部件不存在，标明前期新增的子件
                        '重新计算新增子件的serial
                        If serial = 0 Then
                            Dim tmp As New OrderPSM
                            tmp.DbSelectFullSql("select serial from prdphotopsm where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
                                                "' and superver=" & superVer & " and status=1 order by serial desc")
                            If Not tmp.EOF Then
                                serial = tmp.Serial + 1
                            Else
                                serial = 1
                            End If
                        Else
                            serial = serial + 1
                        End If
                        ' The fourth field of the entry is written as the row's status.
                        CreateOrderPSM(orderId, superId, superVer, addSubParts(0, i), CType(addSubParts(1, i), Integer), CType(addSubParts(2, i), Double), _
                            serial, CType(addSubParts(3, i), Integer), viewtype)

                        '处理视图类型
                        ViewtypeCommFunc.AutoChangeViewtypeForPhoto(superId, superVer, addSubParts(0, i), CType(addSubParts(2, i), Double), "", serial, viewtype, viewtypeCol, "add", orderId, 1, 0)
                    Else
                        '子部件已存在
                        If data.Status = 2 Then
                            ' Re-adding a child that was earlier marked removed (status 2) just
                            ' drops that row, which puts the child back to its standard entry.
                            DeleteOrderPSM(orderId, superId, superVer, addSubParts(0, i), viewtype)
                        End If
                    End If
                End If
            Next

            ' A fresh OrderPSM is used for each pass so that no row selection carries over from
            ' the previous pass.
            data = New OrderPSM
            For i = 0 To UBound(delSubParts, 2)
                If delSubParts(0, i) <> "" Then
                    data.DbSelect("where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
                        "' and superver=" & superVer & " and subid='" & QuoteSql(delSubParts(0, i)) & "' and viewtype=" & viewtype)
                    ' Removing a standard child writes a status-bearing row with serial 0,
                    ' followed by view-type handling with mode 2.
                    If data.EOF Then
                        '子部件不存在，标明前期删除的子件
                        CreateOrderPSM(orderId, superId, superVer, delSubParts(0, i), CType(delSubParts(1, i), Integer), CType(delSubParts(2, i), Double), _
                            0, CType(delSubParts(3, i), Integer), viewtype)

                        ' 处理视图类型
                        ViewtypeCommFunc.AutoChangeViewtypeForPhoto(superId, superVer, delSubParts(0, i), CType(delSubParts(2, i), Double), "", 0, viewtype, viewtypeCol, "add", orderId, 2, 0)
                    Else
                        ' 子部件已存在
                        If data.Status = 1 Then
                            ' 前期新增的子件
                            DeleteOrderPSM(orderId, superId, superVer, delSubParts(0, i), viewtype)
                        ElseIf data.Status = 3 Then
                            ' 前期的数量变更的子件
                            Dim partNum As Double
                            partNum = GetPartNumber(superId, superVer, delSubParts(0, i), viewtype)
                            UpdateOrderPSM(orderId, superId, superVer, delSubParts(0, i), partNum, viewtype, 2)
                        End If
                    End If
                End If
            Next

            data = New OrderPSM
            For i = 0 To UBound(numSubParts, 2)
                If numSubParts(0, i) <> "" Then
                    data.DbSelect("where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
                        "' and superver=" & superVer & " and subid='" & QuoteSql(numSubParts(0, i)) & "' and viewtype=" & viewtype)
                    If data.EOF Then
                        '子部件不存在
                        If GetPartNumber(superId, superVer, numSubParts(0, i), viewtype) <> CType(numSubParts(2, i), Double) Then
                            CreateOrderPSM(orderId, superId, superVer, numSubParts(0, i), CType(numSubParts(1, i), Integer), CType(numSubParts(2, i), Double), _
                                0, CType(numSubParts(3, i), Integer), viewtype)

                            ' 处理视图类型
                            ViewtypeCommFunc.AutoChangeViewtypeForPhoto(superId, superVer, numSubParts(0, i), CType(numSubParts(2, i), Double), "", 0, viewtype, viewtypeCol, "add", orderId, 3, 0)
                        End If
                    Else
                        ' 子部件已存在
                        If data.Status = 1 Then
                            ' 前期新增的子件
                            UpdateOrderPSM(orderId, superId, superVer, numSubParts(0, i), CType(numSubParts(2, i), Double), viewtype)
                        ElseIf data.Status = 3 Then
                            ' 前期的数量变更的子件
                            If GetPartNumber(superId, superVer, numSubParts(0, i), viewtype) <> CType(numSubParts(2, i), Double) Then
                                UpdateOrderPSM(orderId, superId, superVer, numSubParts(0, i), CType(numSubParts(2, i), Double), viewtype)
                            Else
                                DeleteOrderPSM(orderId, superId, superVer, numSubParts(0, i), viewtype)
                            End If
                        End If
                    End If
                End If
            Next
            AccessDatabase.CommitGlobalTransaction()

            Return ""
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            ' The localized reason text is followed by the exception message, so callers treat any
            ' non-empty return as an error.
            Return ResourceComm.GetResourceInfo("M_SaveOrderDifferenceErrorReason") & ex.Message
        End Try
    End Function

    '写入新的订单部件结构清单
    ''' <summary>
    '''     创建订单部件结构清单
    ''' </summary>
    ''' <param name="orderId">订单号</param>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <param name="subId">子部件编号</param>
    ''' <param name="subVer">子部件版本</param>
    ''' <param name="subNum">数量</param>
    Public Shared Sub CreateOrderPSM(ByVal orderId As String, _
        ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, _
        ByVal subVer As Integer, ByVal subNum As Double, ByVal serial As Integer, ByVal status As Integer, ByVal viewtype As Integer)
        Dim data As New OrderPSM

        '插入新记录
        data.DbSelect("WHERE 1=2")
        data.AddNew()

        data.OrderId = orderId
        data.SuperId = superId
        data.SuperVer = superVer
        data.SubId = subId
        data.SubVer = subVer
        data.SubNum = subNum
        data.Serial = serial
        data.Status = status
        data.ViewType = viewtype
        data.Update()
    End Sub

    ''' <summary>
    '''     更新订单部件结构清单
    ''' </summary>
    ''' <param name="orderId">订单号</param>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <param name="subId">子部件编号</param>
    ''' <param name="subNum">数量</param>
    Public Shared Sub UpdateOrderPSM(ByVal orderId As String, _
        ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, _
        ByVal subNum As Double, ByVal viewtype As Integer, Optional ByVal status As Integer = 0)
        Dim data As New OrderPSM

        ' Loads the matching difference row and overwrites its quantity. The default status 0
        ' means the stored status is left as it is, while a non-zero value replaces it, as the
        ' removal pass does with 2.
        data.DbSelect("where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
            "' and superver=" & superVer & " and subid='" & QuoteSql(subId) & "' and viewtype=" & viewtype)
        data.SubNum = subNum
        If status <> 0 Then data.Status = status
        data.Update()
    End Sub

    ''' <summary>
    '''     删除订单部件结构清单
    ''' </summary>
    ''' <param name="orderId">订单号</param>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <param name="subId">子部件编号</param>
    Public Shared Sub DeleteOrderPSM(ByVal orderId As String, _
        ByVal superId As String, ByVal superVer As Integer, ByVal subId As String, ByVal viewtype As Integer)
        Dim data As New OrderPSM

        ' Deletes every row that matches the order, parent, child and view type, not just one.
        data.DbDelete("where photoid='" & QuoteSql(orderId) & "' and superid='" & QuoteSql(superId) & _
            "' and superver=" & superVer & " and subid='" & QuoteSql(subId) & "' and viewtype=" & viewtype)
    End Sub
#End Region

#Region "内部函数"
    ''' <summary>
    '''     获取子部件数量
    ''' </summary>
    ''' <param name="superId">父部件编号</param>
    ''' <param name="superVer">父部件版本</param>
    ''' <param name="subId">子部件编号</param>
    ''' <returns>子部件数量，没有找到返回 -9999 </returns>
    Private Shared Function GetPartNumber(ByVal superId As String, ByVal superVer As Integer, _
        ByVal subId As String, ByVal viewtype As Integer) As Double
        Dim dataReader As BaseDataReader
        Dim subNumber As Double
        Dim str As String

        ' SQL Server reads the number column with plain equality. Other databases read pdmnumber
        ' and uppercase both sides, so part ids there match without regard to case.
        If AccessDatabase.DatabaseType = "sql" Then
            str = "select number from parttopart where superid='" & QuoteSql(superId) & _
                "'  and superver=" & superVer & " and subid='" & QuoteSql(subId) & "' and viewtype=" & viewtype
        Else
            str = "select pdmnumber from parttopart where upper(superid)='" & _
                UCase(QuoteSql(superId)) & _
                "' and superver=" & superVer & " and upper(subid)='" & _
                UCase(QuoteSql(subId)) & "' and viewtype=" & viewtype
        End If
        dataReader = New BaseDataReader(str)
        ' Only the first row read is used, and -9999 stands for "not in the standard list". The
        ' reader is closed before returning on both paths.
        If dataReader.Read Then
            subNumber = CDbl(dataReader(0))
        Else
            subNumber = -9999  ' 表示没找到
        End If

        dataReader.Close()
        Return subNumber
    End Function

    ''' <summary>
    '''     转义SQL字符串中的单引号
    ''' </summary>
    ''' <param name="value">字符串值</param>
    ''' <returns>可写入SQL字符串的值</returns>
    Private Shared Function QuoteSql(ByVal value As String) As String
        If value Is Nothing Then Return value
        ' Doubles each single quote so the value can sit inside a quoted SQL literal, turning
        ' O'Ring into O''Ring. Numeric arguments are concatenated directly and are not passed
        ' through this function.
        Return value.Replace("'", "''")
    End Function
#End Region

End Class
