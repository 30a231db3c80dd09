' Collects a workflow's sign-off records for a document or part and tests whether review
' annotations or marked files exist for a workflow step. GetSignFile finds the workflow id, reads
' its marked steps, and fills a caller-supplied array with paired step/date rows, optional
' signature images and optional postil text. It then appends version and print-date rows.
' GetSignName normalises step names for those rows. HasMarkup builds a docid pattern and checks
' the postil table, falling back to binaryfiles for most document types, with PostilHasRows
' running the single-query checks.
Option Strict Off
Option Explicit On
Imports Microsoft.VisualBasic.Compatibility
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.[Function]
Imports Evvovo.FenmeNo.BRL.GlobalDefine

Public Class PostilCommFunc
    '/// <summary>
    '/// 获取审签文件信息
    '/// </summary>
    '/// <param name="oid">文档或零部件(对)ID</param>
    '/// <param name="ver">文档或零部件(对)Ver</param>
    '/// <param name="clsId">文档或零部件(对)ClsId</param>
    '/// <param name="arrSigPsn">审签数组信息</param>
    '/// <param name="isDownFile">是否下载签章图片文件</param>
    '/// <returns>string</returns>
    Public Shared Function GetSignFile(ByVal oid As String, ByVal ver As String, ByVal clsId As String, ByRef arrSigPsn() As WkfSigPsn, ByVal isDownFile As Boolean, ByVal postil As Boolean, ByVal signPicExt As String, ByVal objectId As String, ByVal objectName As String) As String

        '输出信息
        Dim strMsgInfo As String = ""
        ' i advances by two per marked step, so index 0 of arrSigPsn is never written and each
        ' step fills the odd slot i-1 and the even slot i.
        Dim i As Integer
        Dim MarkupsList As Collection
        Dim MarkupsInfo As Collection
        Dim sql As String

        '工作流Id
        Dim workFlowId As String
        Dim strpostil As String
        Dim strPostilStep As String
        Dim s_index As Integer

        Dim arrAssemProInfo() As String
        Dim objColl As Collection

        '由classid得到classname,partAttach由docmaster分配
        If Common.BrlCommFunc.IsPartType(clsId) Then
            workFlowId = WorkFlow.WorkFlowCommFunc.GetWorkFlowId(clsId, oid, CInt(ver))
        Else
            If Define.g_DocType.IsPartAttachment(clsId, True) Then
                objColl = Document.DocCommFunc.GetUsedPart(oid, ver)
                If objColl.Count > 0 Then
                    ' Judging by the call below, elements 0, 1 and 2 hold the using part's id,
                    ' version and class, in that order; CInt fails if the version text is not
                    ' numeric.
                    arrAssemProInfo = CType(objColl.Item(1), String())
                    workFlowId = WorkFlow.WorkFlowCommFunc.GetWorkFlowId(arrAssemProInfo(2), arrAssemProInfo(0), CInt(arrAssemProInfo(1)))
                Else
                    ' With no using part, an empty workflow id is passed on to
                    ' GetWorkFlowStepMarkedInfo.
                    workFlowId = ""
                End If
            Else
                workFlowId = WorkFlow.WorkFlowCommFunc.GetWorkFlowId(Common.BrlCommFunc.GetClassName(clsId), oid, CInt(ver))
            End If
        End If

        MarkupsList = WorkFlow.WorkFlowCommFunc.GetWorkFlowStepMarkedInfo(workFlowId)

        If MarkupsList.Count > 0 Then

            If postil Then

                ' In the LIKE query below, "%" matches any text between the workflow id and the
                ' class id.
                strpostil = workFlowId & "%" & clsId & "@" & objectId & "#" & ver

            End If

        Else

            ' An empty marked-step list returns a message naming the object and leaves arrSigPsn
            ' unchanged.
            strMsgInfo = ResourceComm.GetResourceInfo("M_Dwg") & objectName & ResourceComm.GetResourceInfo("M_NoCircuitInformation")
            GetSignFile = strMsgInfo
            Exit Function

        End If

        '取得队列信息
        i = 0

        For Each MarkupsInfo In MarkupsList

            ' With two marked steps, i becomes 2 then 4, giving an upper bound of 4 before the
            ' trailing rows are added.
            i = i + 2

            ReDim Preserve arrSigPsn(i)
            With arrSigPsn(i)
                '签章步骤名称
                .signStep = GetSignName(Mid(CStr(MarkupsInfo.Item(1)), InStrRev(CStr(MarkupsInfo.Item(1)), "/") + 1))
                '签章人姓名
                arrSigPsn(i).signPsn = CStr(MarkupsInfo.Item(2))
                '签章时间
                arrSigPsn(i).signTime = VB6.Format(CStr(MarkupsInfo.Item(3)), "yyyy-MM-dd")
            End With

            ' The odd slot is a date row: the step name plus the C_date suffix, with the formatted
            ' sign time placed in signPsn.
            With arrSigPsn(i - 1)
                '签章步骤名称
                .signStep = GetSignName(Mid(CStr(MarkupsInfo.Item(1)), InStrRev(CStr(MarkupsInfo.Item(1)), "/") + 1)) & ResourceComm.GetResourceInfo("C_date")
                '签章人姓名
                arrSigPsn(i - 1).signPsn = arrSigPsn(i).signTime
            End With

            If isDownFile = True Then
                '签章图片文件
                arrSigPsn(i).signPath = ""
                ' With no extension, the image id is used as is; otherwise "__" and the extension
                ' are appended to it.
                If signPicExt = "" Then
                    FileService.FileLoadFromDB.File_DownLoadFromDB(CommFunc.FreeSignImgID(arrSigPsn(i).signPsn), arrSigPsn(i).signPath, Define.g_PdmSystem.TempFolder, "9999")
                Else
                    FileService.FileLoadFromDB.File_DownLoadFromDB(CommFunc.FreeSignImgID(arrSigPsn(i).signPsn) & "__" & signPicExt, arrSigPsn(i).signPath, Define.g_PdmSystem.TempFolder, "9999")
                End If
            End If

        Next

        If postil Then

            ' Single quotes are doubled so that the pattern stays one SQL string literal.
            sql = "select distinct id,content from postil where docid like  '" & Replace(strpostil, "'", "''") & "'"

            Dim rd As BaseDataReader

            rd = New BaseDataReader(sql)

            While rd.Read()

                '批语步骤名称
                strPostilStep = Trim(Mid(rd.Item("id").ToString, InStrRev(rd.Item("id").ToString, "/") + 1))

                ' Only even slots hold sign steps. A postil row goes to the first slot whose
                ' signStep equals the trimmed text after the last "/" of its id, and rows that
                ' match no slot are skipped.
                For s_index = 2 To UBound(arrSigPsn) Step 2

                    If strPostilStep = arrSigPsn(s_index).signStep Then

                        '批语内容
                        arrSigPsn(s_index).signPostil = CType(IIf(IsDBNull(rd.Item("content")), "", rd.Item("content").ToString), String)
                        Exit For

                    End If

                Next

            End While

            rd.Close()

        End If

        ' Two more rows are added after the last step; with two steps, slot 5 holds the version
        ' and slot 6 holds today's date.
        i = i + 2

        ReDim Preserve arrSigPsn(i)
        arrSigPsn(i - 1).signStep = ResourceComm.GetResourceInfo("M_VersionDate")
        arrSigPsn(i - 1).signPsn = ver

        arrSigPsn(i).signStep = ResourceComm.GetResourceInfo("C_PrintDate")
        arrSigPsn(i).signPsn = VB6.Format(DelCommFunc.DatNow, "yyyy-MM-dd")

        ' An empty return value means the array was filled.
        GetSignFile = strMsgInfo

    End Function

    '/// <summary>
    '/// 获取审签文件信息
    '/// </summary>
    '/// <param name="oid">文档或零部件(对)ID</param>
    '/// <param name="ver">文档或零部件(对)Ver</param>
    '/// <param name="clsId">文档或零部件(对)ClsId</param>
    '/// <param name="arrSigPsn">审签数组信息</param>
    '/// <param name="isDownFile">是否下载签章图片文件</param>
    '/// <returns>string</returns>
    Public Shared Function GetSignFile(ByVal oid As String, ByVal ver As String, ByVal clsId As String, ByRef arrSigPsn() As WkfSigPsn, ByVal isDownFile As Boolean, ByVal postil As Boolean, ByVal signPicExt As String, ByVal objectId As String) As String

        ' objectId stands in for objectName, which only appears in the no-workflow message.
        GetSignFile = GetSignFile(oid, ver, clsId, arrSigPsn, isDownFile, postil, signPicExt, objectId, objectId)

    End Function

    '获取签名名称
    '增加时间步骤时,增加后缀"日期"
    Private Shared Function GetSignName(ByRef strStep As String) As String

        Dim i As Short

        ' Purely numeric step text is returned unchanged, before any suffix handling.
        If IsNumeric(strStep) = True Then
            GetSignName = strStep
            Exit Function
        End If

        ' Text that already carries the C_date suffix has it removed, trailing digits stripped and
        ' the suffix added back once at the end.
        If InStr(1, strStep, ResourceComm.GetResourceInfo("C_date")) > 0 Then

            strStep = Replace(strStep, ResourceComm.GetResourceInfo("C_date"), "")

            ' Two trailing characters are tried before one. For example, "Audit12" becomes
            ' "Audit", "Audit3" becomes "Audit" and "Audit123" becomes "Audit1".
            For i = 2 To 1 Step -1

                If IsNumeric(Microsoft.VisualBasic.Right(strStep, i)) = True Then

                    GetSignName = Mid(strStep, 1, (Len(strStep) - i)) & ResourceComm.GetResourceInfo("C_date")
                    Exit Function

                End If

            Next i

            GetSignName = strStep & ResourceComm.GetResourceInfo("C_date")

        Else

            ' The same digit stripping applies to step text without the C_date suffix; text with
            ' no trailing digits is returned as it is.
            For i = 2 To 1 Step -1

                If IsNumeric(Microsoft.VisualBasic.Right(strStep, i)) = True Then

                    GetSignName = Mid(strStep, 1, (Len(strStep) - i))
                    Exit Function

                End If

            Next i

            GetSignName = strStep

        End If

    End Function

    Public Shared Function HasMarkup(ByVal objClass As String, ByVal objId As String, ByVal objVer As String, ByVal stepId As String, Optional ByVal isPrecision As Boolean = False) As Boolean
        Dim strSql As String
        Dim rd As BaseDataReader
        Dim strPostil1 As String
        Dim strPostil As String
        Dim strPostil2 As String
        Dim strArr() As String
        Dim stepName As String
        ' Only the part of stepId before the first "/" is used as the step name in the non-precise
        ' pattern.
        strArr = Split(stepId, "/")
        stepName = Trim(strArr(0))
        ' A precise match appends the class directly to the full stepId; otherwise "%" lets any
        ' text sit between the step name and the class.
        If isPrecision Then
            strPostil = stepId & Trim(objClass) & "@" & Trim(objId) & "#" & objVer
        Else
            strPostil = stepName & "%" & Trim(objClass) & "@" & Trim(objId) & "#" & objVer
        End If
        HasMarkup = False
        ' PartMaster, and types whose type attribute has bit 4 or bit 64 set, are checked against
        ' the postil table only.
        If objClass = "PartMaster" Then
            strSql = "select id from postil  where  docid like '" & Replace(strPostil, "'", "''") & "'"
            HasMarkup = PostilHasRows(strSql)
        Else
            If (Define.g_DocType.GetTypeAttr(objClass) And 4) = 4 Or (Define.g_DocType.GetTypeAttr(objClass) And 64) = 64 Then
                strSql = "select  id from postil  where  docid like '" & Replace(strPostil, "'", "''") & "'"
                HasMarkup = PostilHasRows(strSql)
            Else
                strSql = "select  id from postil  where  docid like '" & Replace(strPostil, "'", "''") & "'"
                HasMarkup = PostilHasRows(strSql)
                ' For other types, a postil hit is enough; if there is none, binaryfiles is
                ' searched for the same prefix ending in #9999 or #8888 instead of the version.
                If HasMarkup Then Exit Function
                If isPrecision Then
                    strPostil1 = stepId & Trim(objClass) & "@" & Trim(objId) & "#9999"
                    strPostil2 = stepId & Trim(objClass) & "@" & Trim(objId) & "#8888"
                Else
                    strPostil1 = stepName & "%" & Trim(objClass) & "@" & Trim(objId) & "#9999"
                    strPostil2 = stepName & "%" & Trim(objClass) & "@" & Trim(objId) & "#8888"
                End If
                strSql = "select docRevision from binaryfiles where  filename like '" & Replace(strPostil1, "'", "''") & "' or filename like '" & Replace(strPostil2, "'", "''") & "'"
                rd = New BaseDataReader(strSql)
                If rd.HasRows Then
                    HasMarkup = True
                Else
                    HasMarkup = False
                End If
                rd.Close()
            End If
        End If
    End Function

    ''' <summary>
    ''' Runs a query, reports whether it returned any row, and closes the reader before returning.
    ''' </summary>
    Private Shared Function PostilHasRows(ByVal commandText As String) As Boolean
        Dim rd As BaseDataReader
        Dim result As Boolean
        rd = New BaseDataReader(commandText)
        If rd.HasRows Then
            result = True
        Else
            result = False
        End If
        rd.Close()
        PostilHasRows = result
    End Function

End Class
