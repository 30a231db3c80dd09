' Static operations on order records, each building a WHERE clause on the photoid column and
' driving a DELOrder cursor. DbSelect positions the cursor, field properties are read or assigned,
' and Update writes the row back. Write methods return an empty string on success and a localized
' message built from resource keys on failure, so callers test for "" rather than catching
' exceptions. Lock, unlock and delete also turn exceptions into their message. Deletion removes
' the order row and then the OrderPSM rows that share the same id.
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Order
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine

''' <summary>订单模块逻辑处理类</summary>
Public Class BrlOrder

    ''' <summary>创建订单</summary>        
    Public Shared Function CreateOrder(ByVal orderId As String, ByVal productId As String, _
                                       ByVal partId As String, ByVal partVer As Integer, _
                                       ByVal statusId As String, ByVal orderTime As Date, ByVal content As String, _
                                       ByVal extendProps() As String) As String
        Dim del As New DELOrder

        ' Single quotes in the id are doubled so the value stays one SQL string literal; for
        ' example O'1 becomes 'O''1'.
        del.DbSelect("where photoid='" & Replace(orderId, "'", "''") & "'")
        ' Any matching row means the id is taken; the message wraps the id in 【】 between two
        ' resource texts and nothing is written.
        If Not del.EOF Then
            Return ResourceComm.GetResourceInfo("M_IdIs") & " 【" & orderId & "】 " & _
                ResourceComm.GetResourceInfo("M_OrderHadExistOperationInvalid")
        End If

        del = New DELOrder
        ' An always-false filter yields an empty result set, giving AddNew a row with the table's
        ' columns without loading any data.
        del.DbSelect("WHERE 1=2")
        del.AddNew()
        del.OrderId = orderId
        del.ProductId = productId
        del.PartId = partId
        del.PartVer = partVer
        del.StatusId = statusId
        del.OrderTime = orderTime
        del.Content = content
        ' Creator and creation time come from the current session user and DelCommFunc.DatNow, not
        ' from the caller.
        del.Creater = g_PdmSystem.CurUser
        del.CreateTime = DelCommFunc.DatNow
        del.ExtendProps = extendProps
        del.Update()

        Return ""

    End Function

    ''' <summary>编辑订单</summary>
    Public Shared Function UpdateOrder(ByVal orderId As String, _
                                       ByVal content As String, _
                                       ByVal extendProps() As String) As String
        Dim del As New DELOrder

        del.DbSelect("where photoid='" & Replace(orderId, "'", "''") & "'")
        If del.EOF Then
            Return ResourceComm.GetResourceInfo("M_IdIs") & " 【" & orderId & "】 " & _
                ResourceComm.GetResourceInfo("M_OrderNotExistOperationInvalid")
        End If

        ' Only Content and ExtendProps change; the product, part, status and time set at creation
        ' are left as they were.
        del.Content = content
        del.ExtendProps = extendProps
        del.Update()

        Return ""
    End Function

    ''' <summary>锁定订单</summary>
    Public Shared Function LockOrder(ByVal orderId As String) As String
        Dim del As New DELOrder

        Try
            del.DbSelect("where photoid='" & Replace(orderId, "'", "''") & "'")
            If del.EOF Then
                Return ResourceComm.GetResourceInfo("M_IdIs") & " 【" & orderId & "】 " & _
                    ResourceComm.GetResourceInfo("M_OrderNotExistOperationInvalid")
            End If

            ' Locked is stored as 1 or 0, and LockedTime records when the lock was set.
            del.Locked = 1
            del.LockedTime = DelCommFunc.DatNow
            ' Update's return is treated as a count of rows written; zero is reported with the
            ' same not-exist message as a missing row.
            If del.Update() > 0 Then
                Return ""
            Else
                Return ResourceComm.GetResourceInfo("M_IdIs") & " 【" & orderId & "】 " & _
                    ResourceComm.GetResourceInfo("M_OrderNotExistOperationInvalid")
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>解锁订单</summary>
    Public Shared Function UnlockOrder(ByVal orderId As String) As String
        Dim del As New DELOrder
        Try
            del.DbSelect("where photoid='" & Replace(orderId, "'", "''") & "'")

            ' Unlocking clears the flag and resets LockedTime to 1900-1-1, mirroring the pair that
            ' LockOrder sets.
            del.Locked = 0
            del.LockedTime = "1900-1-1"
            ' A zero count here gives the unlock-failed message rather than the not-exist one.
            If del.Update() > 0 Then
                Return ""
            Else
                Return ResourceComm.GetResourceInfo("M_OrderUnlockFailed")
            End If
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>删除订单</summary>
    Public Shared Function DeleteOrder(ByVal orderId As String) As String
        Try
            Dim del As New DELOrder
            ' The order row is deleted first, then the OrderPSM rows selected by the same escaped
            ' photoid filter.
            del.DbDelete("where photoid='" & Replace(orderId, "'", "''") & "'")

            Dim delPsm As New OrderPSM
            delPsm.DbDelete("where photoid='" & Replace(orderId, "'", "''") & "'")
            Return ""
        Catch ex As Exception
            Return ex.Message
        End Try
    End Function

    ''' <summary>结合分解和修改采用</summary>
    Public Shared Function IsExistOrderFromPrd(ByVal productId As String) As Boolean
        Dim del As New DELOrder
        ' Returns True when at least one order references the product, whatever its status or lock
        ' state.
        del.DbSelect("where productid='" & Replace(productId, "'", "''") & "'")

        If del.EOF Then
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>获取订单列表</summary>
    Public Shared Function GetProductOrder(ByVal productId As String) As PDMObjects
        Dim p As New PDMObjects
        ' Unlike the other lookups, this reads prdphoto rows through PDMObjects and returns every
        ' column of the product's orders.
        p.Init("select * from prdphoto where productid='" & Replace(productId, "'", "''") & "'")
        GetProductOrder = p
    End Function

    ''' <summary>获取所有订单</summary>
    Public Shared Function GetAllOrders() As Collection
        Dim del As New DELOrder
        ' An empty filter selects every order; the loop collects only the ids, in the order the
        ' query returns them.
        del.DbSelect("")

        '同时返回的集合
        Dim retCollection As New Collection

        Do Until del.EOF
            retCollection.Add(del.OrderId)

            del.MoveNext()
        Loop
        Return retCollection
    End Function

    ''' <summary>获取订单的信息</summary>
    Public Shared Sub GetOrderInfo(ByVal orderId As String, ByRef productId As String, _
                ByRef partId As String, ByRef partVer As Integer, ByRef statusId As String, _
                ByRef orderTime As String)
        Dim del As New DELOrder
        del.DbSelect("where photoid='" & Replace(orderId, "'", "''") & "'")

        ' When no row matches, the ByRef outputs keep whatever values the caller passed in.
        If Not del.EOF Then
            productId = del.ProductId
            partId = del.PartId
            partVer = del.PartVer
            statusId = del.StatusId
            orderTime = del.OrderTime
        End If

    End Sub

End Class
