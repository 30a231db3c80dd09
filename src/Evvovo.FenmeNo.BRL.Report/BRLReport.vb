' Maintains report definitions and runs bill-of-materials reports. Templates, field lists and
' saved filter conditions are read and written as table rows, and report runs go through a scratch
' table, pdm_bom_report, whose rows are keyed by user and host. An Exec*Report method clears the
' rows for its key, fills them through a stored procedure and can add a root row; GetPartSum or
' GetParts then join those rows with the report's field list and classes into the ReportData
' dataset, which GetReportData and the filter methods read back one row at a time as
' "@@"-delimited strings. GetPartToDocSum fills ReportDocs the same way for GetReportDoc and
' GetDrawingCatalog. CheckPsm must hold four "@@"-separated flags before GetPartSum or
' GetPartToDocSum runs, and ViewType should be set before any of the document queries.
#Region "import namespace"
Imports System.Data.Common
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define

#End Region

'报表管理业务实体类
Public Class BRLReport
    ''' <summary>
    ''' Passed as the timeout argument only to the procedure call in ExecOrderReport. Every other
    ''' statement in this class runs with whatever limit AccessDatabase applies when no timeout is
    ''' given.
    ''' </summary>
    Private Const CommandTimeout As Integer = 1200
    ''' <summary>
    ''' 报表结果集
    ''' </summary>
    Private ReportData As BaseDataSet
    ''' <summary>
    ''' ReportDocs holds the document rows of the current report. GetPartToDocSum fills it, and
    ''' GetReportDoc and GetDrawingCatalog read it. ReportData, declared just above, holds the part
    ''' rows and is filled by GetPartSum or GetParts. Both fields are replaced by each new query and
    ''' released by CloseReportDoc and CloseReportData, so the readers only work between a fill and
    ''' a close.
    ''' </summary>
    Private ReportDocs As BaseDataSet
    Private arrPdmDict() As PDMGlobal.pdmDict

#Region "属性"
    ''' <summary>
    ''' Set by every Exec*Report call to the part or product that was just reported. GetSysTotle
    ''' calls ExecPartReport internally, so reading price or weight columns through GetReportData
    ''' also moves this value to the part being totalled.
    ''' </summary>
    Private m_curPartId As String
    Private m_checkPsm As String
    ''' <summary>
    ''' A bit mask for the view. GetPartToDocs, GetPartToDocSum and GetPartToDocTypes keep only
    ''' parttodoc rows whose viewtype contains every bit of this mask, and GetSysTotle passes the
    ''' mask on to the procedure that builds the total set.
    ''' </summary>
    Private m_ViewType As Integer
    ''' <summary>
    ''' Written by both ExecPartReport overloads and read back by GetSysTotle, so the price and
    ''' weight totals are built with the configuration status of the last report that was run.
    ''' </summary>
    Private m_StatusId As String
    ''' <summary>
    ''' 当前配置状态
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurStatusId() As String
        Get
            Return (m_StatusId)
        End Get
        Set(ByVal Value As String)
            m_StatusId = Value
        End Set
    End Property
    ''' <summary>
    ''' 当前产品结构部件
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CurPartId() As String
        Get
            Return (m_curPartId)
        End Get
        Set(ByVal Value As String)
            m_curPartId = Value
        End Set
    End Property
    ''' <summary>
    ''' 统计范围
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property CheckPsm() As String
        Get
            CheckPsm = m_checkPsm
        End Get
        Set(ByVal Value As String)
            m_checkPsm = Value
        End Set
    End Property
    ''' <summary>
    ''' 配置视图
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property ViewType() As Integer
        Get
            Return (m_ViewType)
        End Get
        Set(ByVal Value As Integer)
            m_ViewType = Value
        End Set
    End Property
    ''' <summary>
    ''' 获取产品的内码
    ''' </summary>
    ''' <param name="prdId">产品编号</param>
    ''' <returns>产品内码</returns>
    ''' <remarks></remarks>
    Public Function GetPrdInnerCode(ByVal prdId As String) As String
        ' GetPrdToPart uses this inner code to look up the configuration codes saved for a
        ' product.
        Dim pdmProduct As New Product.PDMProduct()
        Return pdmProduct.GetInnerCode(prdId)
    End Function
    ''' <summary>
    ''' 获取所有PDM系统内部类名
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public ReadOnly Property colPDMdict() As PDMGlobal.pdmDict()
        Get
            Return arrPdmDict
        End Get
    End Property
#End Region

#Region "报表表头"
    ''' <summary>
    ''' 获取所有报表模板
    ''' </summary>
    ''' <returns>返回所有报表模板的集合</returns>
    ''' <remarks></remarks>
    Public Function GetAllReportDots() As Collection
        ' Each element of the result is itself a Collection with three trimmed items in the order
        ' oid, name, file name, read back with the 1-based indexes 1 to 3. An empty table gives an
        ' empty collection.
        Dim strSQL As String = "select * from pdmreportdot"
        Dim col As New Collection
        Dim data As New BaseDataReader(strSQL)
        If Not data.HasRows Then
            data.Close()
            Return col
        End If
        Do While data.Read
            Dim cls As New Collection
            cls.Add(Trim(data("oid").ToString))
            cls.Add(Trim(data("name").ToString))
            cls.Add(Trim(data("fileName").ToString))
            col.Add(cls)
        Loop

        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 保存报表模板到服务器数据库
    ''' </summary>
    ''' <param name="dotId">报表模板ID</param>
    ''' <param name="dotName">报表模板名称</param>
    ''' <param name="strDotFileName">报表模板文件全名</param>
    ''' <param name="addOrModify">添加或修改标志,取值：add or modify</param>
    ''' <returns>成功返回Ture失败返回False+失败原因</returns>
    ''' <remarks></remarks>
    Public Function SaveReportDot(ByVal dotId As String, ByVal dotName As String, ByVal strDotFileName As String, Optional ByVal addOrModify As String = "add") As String
        ''检查数据库是否已存在此ID，不存在则可以用
        Dim sql As String
        ' The mode test ignores case, and any value other than "add" is handled as a modify. Only
        ' add mode checks whether the id is already in use, so a modify never stops at this check.
        If LCase(addOrModify) = "add" Then
            sql = "select * from pdmreportdot where oid='" & SqlStr(dotId) & "'"
            Dim rds As New BaseDataReader(sql)

            If rds.HasRows Then
                rds.Close()
                Return ResourceComm.GetResourceInfo("M_TheModIdHadBeUsedPRename")
            End If
            rds.Close()
        End If

        ''检查ID和Name不能为空
        If dotId = "" Or dotName = "" Then
            ' Both id and name must be non-empty. When either is empty, nothing is uploaded and no
            ' row is written.
            Return ResourceComm.GetResourceInfo("M_ModIdAndNameBothNotNull")
        End If
        Dim ok As Boolean
        ' The file is uploaded before any table row is written, so a failed upload returns the
        ' upload message and leaves pdmreportdot unchanged.
        ok = FileLoadFromDB.File_UpLoadtoDB(strDotFileName, dotId, "1", True)
        If ok Then
            If LCase(addOrModify) = "add" Then
                ' Only the text after the last backslash is stored as the file name. For
                ' "dir\bom.xls", InStrRev returns 4 and Mid from position 5 gives "bom.xls"; a
                ' name with no backslash gives 0, so the whole string is kept. The creator is the
                ' current user, and the time is Now formatted to seconds.
                sql = "insert into pdmreportdot(oid,name,creater,createtime,filename,status,securitylevel,version) values('" & SqlStr(dotId) & "','" & SqlStr(dotName) & "','" & g_PdmSystem.CurUser & "','" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "','" & SqlStr(Mid(strDotFileName, InStrRev(strDotFileName, "\") + 1)) & "','4',4,1)"
            Else
                ' Modify mode rewrites the creator, time and file name of the existing row but
                ' leaves its name column as it was.
                sql = "update pdmreportdot set creater='" & g_PdmSystem.CurUser & "',createtime='" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "', filename='" & SqlStr(Mid(strDotFileName, InStrRev(strDotFileName, "\") + 1)) & "' where oid='" & SqlStr(dotId) & "'"
            End If
            AccessDatabase.ExecuteNonQuery(sql)
            Return ""
        End If
        Return ResourceComm.GetResourceInfo("M_UploadModFileFailPCheckIfThePathHaveSpace")
    End Function
    ''' <summary>
    ''' 获取所有业务对象类
    ''' </summary>
    ''' <returns>返回所有业务对象类（如：零件、文档等）的集合</returns>
    ''' <remarks></remarks>
    Public Function GetAllClsObj() As Collection
        Dim sql As String

        Dim col As New Collection
        ' Configuration, workflow, project, product and view classes, and the four listed process
        ' or material classes, are left out in SQL, and the rows come back sorted by display name.
        sql = "select * from ManageOBJ where clsid<>'cfgvar' and clsid<>'wkfins'  and clsid<>'prj' and lower(clsid) not like  'prd%' and lower(clsid) not like 'view%'  and clsid<>'fenmeno_material' and clsid<>'fenmeno_techwrkproc' and clsid<>'fenmeno_techRoute' and clsid<>'fenmeno_techmanhourration' order by name"

        Dim data As New BaseDataReader(sql)
        If Not data.HasRows Then
            data.Close()
            Return col
        End If


        Do While data.Read
            ' A second filter drops ids beginning with "prd". PartMaster is returned under the id
            ' PartRevision with the master's display name, so callers pick the revision class.
            ' Rows with the id "prj", "projectproductdoc" or an empty id are skipped and never
            ' added.
            If Not Trim(data("clsid").ToString) Like "prd*" Then
                Dim cls As Collection
                Select Case Trim(data("clsid").ToString)
                    Case "prj", "projectproductdoc", ""
                    Case "PartMaster"
                        cls = New Collection
                        cls.Add("PartRevision")
                        cls.Add(Trim(data("name").ToString))
                        col.Add(cls)
                    Case Else
                        cls = New Collection
                        cls.Add(Trim(data("clsid").ToString))
                        cls.Add(Trim(data("name").ToString))
                        col.Add(cls)
                End Select
            End If
        Loop

        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 获取所有报表
    ''' </summary>
    ''' <returns>返回所有报表的集合</returns>
    ''' <remarks></remarks>
    Public Function GetAllReports() As Collection
        Dim sql As String
        Dim i As Integer

        Dim col As New Collection
        sql = "select * from reportdotinfo order by oid"
        Dim data As New BaseDataReader(sql)
        If Not data.HasRows Then
            data.Close()
            Return col
        End If

        Do While data.Read
            Dim cls As New Collection
            For i = 0 To data.FieldCount - 1
                ' Each report becomes a Collection whose items are keyed by column name, so a
                ' caller can read cls("dotname") and so on. Every value is trimmed text.
                cls.Add(CStr(IIf(IsDBNull(data(i).ToString), "", Trim(data(i).ToString))), data.GetName(i).ToString)
            Next
            col.Add(cls)
        Loop

        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 获取报表属性集合
    ''' </summary>
    ''' <returns>返回报表属性</returns>
    ''' <remarks></remarks>
    Public Function GetReportProps() As Collection
        Dim sql As String
        Dim i As Integer
        Dim col As New Collection
        ' Lists the display properties of the ReportDotInfo class as prop/name pairs in their
        ' display order. An empty result gives an empty collection.
        sql = "select prop,name from classprops where class='ReportDotInfo' order by dispindex"
        Dim data As New BaseDataReader(sql)
        If Not data.HasRows Then
            data.Close()
        Else
            i = 0
            While data.Read
                Dim cls As New Collection
                cls.Add(Trim(data("prop").ToString))
                cls.Add(Trim(data("name").ToString))
                col.Add(cls)
            End While

            data.Close()
        End If
        Return col
    End Function
    ''' <summary>
    ''' 获取报表字段
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <returns>返回报表字段的集合</returns>
    ''' <remarks></remarks>
    Public Function GetReportFields(ByVal reportId As String) As Collection
        Dim sql As String
        Dim col As New Collection
        Dim isMultiCls As Boolean

        ' The class id is read first because a '*' in it marks a multi-class report, and that
        ' changes how each field name below is shown. An unknown report id returns an empty
        ' collection.
        sql = "select dotclassid from reportdotinfo where oid='" & SqlStr(reportId) & "'"
        Dim data As New BaseDataReader(sql)
        If data.Read Then
            If InStr(1, Trim(data("dotclassid").ToString), "*") > 0 Then
                isMultiCls = True
            Else
                isMultiCls = False
            End If
        Else
            data.Close()
            Return col
        End If
        data.Close()

        ' Fields are ordered by fieldid, which is the order in which SaveReport numbered them, so
        ' the list matches the saved column order.
        sql = "select * from reportfield where reportid='" & SqlStr(reportId) & "' order by fieldid"
        data = New BaseDataReader(sql)
        If Not data.HasRows Then
            data.Close()
            Return col
        End If
        Do While data.Read
            Dim cls As New Collection
            If IsDBNull(data("fieldorgid").ToString) Then
                cls.Add("")
            Else
                cls.Add(Trim(data("fieldorgid").ToString))
            End If
            If isMultiCls Then
                If InStr(1, Trim(data("fieldname").ToString), ResourceComm.GetResourceInfo("C_blankfield"), 0) > 0 Then
                    cls.Add(Trim(data("fieldname").ToString))
                Else
                    ' For multi-class reports each non-blank field is shown as "Prop{ClassName}",
                    ' the same text SaveReport parses on save. For example, field "Weight" whose
                    ' class id resolves to the name "Part" becomes "Weight{Part}". Fields
                    ' containing the C_blankfield text keep their stored name.
                    cls.Add(Trim(data("fieldname").ToString) & "{" & BrlCommFunc.GetClassName(Trim(data("classid").ToString)) & "}")
                End If
            Else
                cls.Add(Trim(data("fieldname").ToString))
            End If

            col.Add(cls)
        Loop

        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 是否已存在用户自定义报表
    ''' </summary>
    ''' <param name="ReportID">报表ID</param>
    ''' <returns>True, False</returns>
    ''' <remarks></remarks>
    Public Function GetUserReport(Optional ByVal ReportID As String = "") As Boolean
        Dim sql As String
        If ReportID = "" Then
            ' SaveReport writes version 1 when isVersion is True. Passing a ReportID leaves that
            ' report out of the check, so a report being edited does not count itself. The result
            ' is True when any other report carries the flag.
            sql = "select oID from ReportDotInfo where version=1"
        Else
            sql = "select oID from ReportDotInfo where version=1 and Oid<>'" & SqlStr(ReportID) & "'"
        End If
        Dim data As New BaseDataReader(sql)
        If data.Read Then
            GetUserReport = True
        Else
            GetUserReport = False
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 服务器上传报表设置
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <param name="reportName">报表名称</param>
    ''' <param name="clsName">类名称</param>
    ''' <param name="reportFields">字段信息</param>
    ''' <param name="reportDotName">报表文件全名</param>
    ''' <param name="strRemark">报表描述</param>
    ''' <param name="iType">报表类型，新建或编辑</param>
    ''' <param name="isMultiCls">是否新建多业务对象类型的字段选择</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function SaveReport(ByVal reportId As String, _
                               ByVal reportName As String, _
                               ByVal clsName As String, _
                               ByVal reportFields As String, _
                               ByVal reportDotName As String, _
                               ByVal strRemark As String, _
                               Optional ByVal iType As Integer = 0, _
                               Optional ByVal isMultiCls As Integer = 0, _
                               Optional ByVal reportCollection As String = "", _
                               Optional ByVal isVersion As Boolean = False) As String
        Dim clsId As String
        Dim sqlcommand As String
        Dim index As Integer
        Dim fields() As String
        Dim k, i, j, t, cnt As Integer
        Dim strId, strName, strOId, strSType As String
        Dim lenIn As Integer
        Dim arrClsIds() As String
        Dim classIds As String
        Dim isVerReal As Integer
        ' reportFields is an "@@"-separated list of field captions. iType 1 edits an existing
        ' report by deleting and rewriting it, while any other value creates a new one and refuses
        ' an id that already exists. When isMultiCls is 1, each field is written as "Prop{Class}".
        ' All writes share one transaction, and a failure returns the exception text.
        If isVersion Then
            isVerReal = 1
        Else
            isVerReal = 0
        End If
        ' "Name@@Weight" splits into two fields. Empty or blank pieces, such as the one after a
        ' trailing "@@", are skipped in the loop below.
        fields = Split(reportFields, "@@")
        ' Numbers blank placeholder fields in order of appearance: the first gets the marker
        ' followed by 1, the next the marker followed by 2.
        index = 1
        If isMultiCls = 1 Then
            strSType = ""
            classIds = ""
            strName = ""
            j = 0
            k = 0
        End If
        ' Holds every class id processed so far in multi-class mode. The membership test below
        ' checks it so each class is added to the stored class list only once.
        ReDim arrClsIds(0)
        sqlcommand = "select oid from reportdotinfo where oid='" & SqlStr(reportId) & "'"
        Dim rs = New BaseDataReader(sqlcommand)
        ' An existing id blocks the save only when the call is not an edit.
        If iType <> 1 AndAlso rs.HasRows Then
            SaveReport = ResourceComm.GetResourceInfo("M_ReportModIdHadExistPRename")
            rs.Close()
        Else
            rs.Close()
            If (isMultiCls = 0) Then
                ' In single-class mode the class id is resolved once from clsName and reused for
                ' every field. Multi-class mode resolves it again for each field.
                clsId = BrlCommFunc.GetClassID(clsName)
            End If
            Using connection As DbConnection = AccessDatabase.CreateConnection()
                connection.Open()
                Dim transaction As DbTransaction = connection.BeginTransaction()
                Try
                    ' Deleting the old definition and field rows inside the same transaction means
                    ' a failure later in the save rolls back to the previous definition.
                    If iType = 1 Then
                        sqlcommand = "delete from  reportdotinfo where oid='" & SqlStr(reportId) & "'"
                        AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)
                        sqlcommand = "delete from  ReportField where reportid='" & SqlStr(reportId) & "'"
                        AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)
                    End If
                    '添加一条报表定义信息
                    i = 0
                    For j = 0 To UBound(fields)

                        If Trim(fields(j)) = "" Then
                            Continue For
                        End If
                        If clsName <> "" Then
                            ' Only the first three characters are compared with the C_blankfield
                            ' text, so a blank placeholder is recognised by that prefix whatever
                            ' follows it.
                            If Left(fields(j), 3) <> ResourceComm.GetResourceInfo("C_blankfield") Then
                                If (isMultiCls = 0) Then
                                    strId = GetClsPropID(fields(j), clsName)
                                End If

                                If (isMultiCls = 1) Then
                                    ' Splits "Prop{Class}". For "Weight{Part}" (length 12, '{' at
                                    ' 7), strSType = Mid(s, 8, 4) = "Part" and strOId = "Weight".
                                    ' A field without '{' gives lenIn 0, a negative Mid length
                                    ' raises an error, and the whole save rolls back.
                                    lenIn = InStr(1, fields(j), "{")
                                    strSType = Mid(fields(j), lenIn + 1, Len(fields(j)) - lenIn - 1)
                                    clsId = BrlCommFunc.GetClassID(strSType)
                                    strOId = Trim(Mid(fields(j), 1, lenIn - 1))
                                    strId = GetClsPropID(strOId, strSType)
                                End If
                            Else
                                strId = ResourceComm.GetResourceInfo("C_blankfield") & index
                                index = index + 1
                            End If

                            If Trim(strId) = "" Then
                                ' A caption that resolves to no column throws here. The Catch
                                ' rolls back everything, so one unknown field cancels the whole
                                ' save rather than being skipped.
                                Throw New System.ArgumentException()
                            End If

                            If (isMultiCls = 0) Then
                                ' fieldid takes the running counter i, fieldname the caption as
                                ' entered, fieldorgid the resolved column expression that
                                ' GetPartSum and GetParts later put in their select lists, and
                                ' classid the class.
                                sqlcommand = "insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('" & SqlStr(reportId) & "','" & SqlStr(fields(j)) & "'," & i & ",'" & SqlStr(strId) & "','" & SqlStr(clsId) & "')"
                                AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)
                            End If

                            If (isMultiCls = 1) Then
                                If Mid(strId, 1, 3) = ResourceComm.GetResourceInfo("C_blankfield") Then
                                    ' A blank field in multi-class mode stores only the
                                    ' three-character marker as its name and the numbered marker
                                    ' as its fieldorgid, which GetPartSum and GetParts turn into a
                                    ' ' ' column.
                                    sqlcommand = "insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('" & SqlStr(reportId) & "','" & SqlStr(Mid(strId, 1, 3)) & "'," & i & ",'" & SqlStr(strId) & "','" & SqlStr(clsId) & "')"
                                Else
                                    sqlcommand = "insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('" & SqlStr(reportId) & "','" & SqlStr(strOId) & "'," & i & ",'" & SqlStr(strId) & "','" & SqlStr(clsId) & "')"
                                End If
                                ' Builds the '*'-separated class list without repeats. For fields
                                ' of classes A, B, A it produces "*A" then "*A*B", and the second
                                ' A is found in arrClsIds. Every field still appends its id to
                                ' arrClsIds, so later fields are compared with all earlier ones.
                                Dim exist As Boolean = False
                                For t = 0 To k
                                    If arrClsIds(t) = clsId Then
                                        exist = True
                                        Exit For
                                    End If
                                Next
                                If Not exist Then
                                    classIds = classIds & "*" & clsId
                                    strName = strName & "*" & strSType
                                End If

                                k = k + 1
                                ReDim Preserve arrClsIds(k)
                                arrClsIds(k) = clsId

                                AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)
                            End If
                        Else    '保存无业务对象报表
                            ' A report with no business class stores a single space in fieldorgid
                            ' and classid. Trimmed, the empty classid makes GetParts select every
                            ' part and report column, and the empty fieldorgid makes GetPartSum
                            ' emit a blank column.
                            sqlcommand = "insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('" & SqlStr(reportId) & "','" & SqlStr(fields(j)) & "'," & i & ",' ',' ')"
                            AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)
                            i = i + 1

                        End If
                        i = i + 1
                    Next
                    ' Closes the list, so "*A*B" becomes "*A*B*", the form GetPartSum and GetParts
                    ' split on '*'. In single-class mode these values are not used by the insert
                    ' below.
                    classIds = classIds & "*"
                    strName = strName & "*"

                    If (isMultiCls = 0) Then
                        ' The single-class definition stores the class id and name. reporttype
                        ' carries the chosen statistics collection, which GetDefaultCollection
                        ' later returns, and version is 1 or 0 from isVersion, which GetUserReport
                        ' tests.
                        sqlcommand = "insert into reportdotinfo (oid,dotname,dotfilename,dotclassid,dotclassname,createtime,creator,status,remark,reporttype,version) values(" & " '" & SqlStr(reportId) & "','" & SqlStr(reportName) & "','" & SqlStr(reportDotName) & "','" & SqlStr(clsId) & "','" & SqlStr(clsName) & "','" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "','" & g_PdmSystem.CurUser & "','8','" & SqlStr(strRemark) & "','" & SqlStr(reportCollection) & "'," & isVerReal & ") "
                    ElseIf (isMultiCls = 1) Then
                        ' Counts the '*' characters after the first position. Only a list with no
                        ' class at all, just "*", gives 0, and then the leading character is cut
                        ' off, leaving an empty list. "*A*" counts 1 and keeps its stars, so
                        ' IsMultiClsReport still sees it as multi-class.
                        For lenIn = 2 To Len(classIds)
                            If Trim(Mid(classIds, lenIn, 1)) = "*" Then
                                cnt = cnt + 1
                            End If
                        Next
                        If cnt = 0 Then
                            classIds = Mid(classIds, 2, Len(classIds) - 1)
                            strName = Mid(strName, 2, Len(strName))
                        End If
                        sqlcommand = "insert into reportdotinfo (oid,dotname,dotfilename,dotclassid,dotclassname,createtime,creator,status,remark,reporttype,version) values(" & " '" & SqlStr(reportId) & "','" & SqlStr(reportName) & "','" & SqlStr(reportDotName) & "','" & SqlStr(classIds) & "','" & SqlStr(strName) & "','" & Format(Now, "yyyy-MM-dd HH:mm:ss") & "','" & g_PdmSystem.CurUser & "','8','" & SqlStr(strRemark) & "','" & SqlStr(reportCollection) & "'," & isVerReal & ") "
                    End If
                    AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)

                    transaction.Commit()
                Catch ex As Exception
                    ' Undoes the deletes of an edit as well as any rows inserted so far, so a
                    ' failed save leaves the earlier definition in place.
                    transaction.Rollback()
                    SaveReport = Err.Description
                End Try
            End Using
        End If
    End Function
    ''' <summary>
    ''' 删除报表
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function DeleteReport(ByVal reportId As String) As String
        Using connection As DbConnection = AccessDatabase.CreateConnection()
            connection.Open()
            Dim transaction As DbTransaction = connection.BeginTransaction()
            Try
                Dim sqlcommand As String
                ' Matches the id after trimming and ignoring case. The definition and its field
                ' rows are deleted in one transaction, and an id that matches nothing still
                ' commits and returns "".
                sqlcommand = "delete from reportdotinfo where lower(oid)='" & SqlStr(LCase(Trim(reportId))) & "'"
                AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)

                sqlcommand = "delete from reportfield where lower(reportid)='" & SqlStr(LCase(Trim(reportId))) & "'"
                AccessDatabase.ExecuteNonQuery(sqlcommand, transaction)

                transaction.Commit()
                DeleteReport = ""
            Catch ex As Exception
                transaction.Rollback()
                DeleteReport = Err.Description
            End Try
        End Using
    End Function
    ''' <summary>
    ''' 删除报表模板
    ''' </summary>
    ''' <param name="DotID">报表模板ID</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks>提示：当在pdmdot表中有记录的时候，不可以删除它，象有其他表使用了本表的情况一样</remarks>
    Public Function DeleteReportDot(ByVal DotID As String) As String
        Dim OrgName, sSQL As String
        Dim rds As BaseDataReader
        ' A template cannot be deleted while any report's dotfilename equals its id. The message
        ' names the first report found.
        sSQL = "select oid  from  reportdotinfo Where dotfilename='" & SqlStr(DotID) & "'"
        rds = New BaseDataReader(sSQL)
        If rds.Read() Then
            DeleteReportDot = ResourceComm.GetResourceInfo("M_TheModHadBeByReport") & " [" & Trim(rds("oid").ToString) & "] " & ResourceComm.GetResourceInfo("M_UsedCannotDel")
            rds.Close()
            Exit Function
        Else
            rds.Close()
            ' The template must exist both in pdmreportdot and in binaryfiles, under a
            ' binaryfiles.filename equal to the template id. Its stored file name, read as
            ' OrgName, narrows both deletes below.
            sSQL = "select a.filename as orgname, c.filename  from  pdmreportdot a ,binaryfiles c Where a.oid = '" & SqlStr(DotID) & "'   and c.filename =  '" & SqlStr(DotID) & "' and a.oid=c.filename "
            rds = New BaseDataReader(sSQL)
            If rds.Read() Then
                OrgName = rds("orgName").ToString
                rds.Close()
            Else
                DeleteReportDot = ResourceComm.GetResourceInfo("M_CannotFindMod") & " [" & DotID & "]。"
                rds.Close()
                Exit Function
            End If
        End If
        Using connection As DbConnection = AccessDatabase.CreateConnection()
            connection.Open()
            Dim transaction As DbTransaction = connection.BeginTransaction()
            Try
                ' The stored file and the template row are removed together. On failure a fixed
                ' retry message is returned instead of the exception text.
                sSQL = "delete from binaryfiles where filename='" & SqlStr(DotID) & "' and orgname='" & SqlStr(Trim(OrgName)) & "'"
                AccessDatabase.ExecuteNonQuery(sSQL, transaction)
                sSQL = "delete from pdmreportdot where oid='" & SqlStr(DotID) & "' and filename='" & SqlStr(Trim(OrgName)) & "' "
                AccessDatabase.ExecuteNonQuery(sSQL, transaction)
                transaction.Commit()
                DeleteReportDot = ""
            Catch ex As Exception
                transaction.Rollback()
                DeleteReportDot = ResourceComm.GetResourceInfo("M_DelModFailPRetryLater")
            End Try
        End Using
    End Function
    ''' <summary>
    ''' 获取所有报表统计集合
    ''' </summary>
    ''' <returns>返回所有报表统计集合</returns>
    ''' <remarks></remarks>
    Public Function GetAllCollections() As Collection
        Dim sql As String
        Dim col As Collection
        Dim cls As Collection
        ' Returns classname/description pairs. Descriptions come back as stored, with '~' in place
        ' of single quotes; GetDescription is the method that turns them back.
        sql = "select classname,description from assemblytype "
        col = New Collection
        Dim data As New BaseDataReader(sql)

        While data.Read
            cls = New Collection
            cls.Add(Trim(data("classname").ToString))
            cls.Add(Trim(data("Description").ToString))
            col.Add(cls)
        End While
        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 获取文件属性描述
    ''' </summary>
    ''' <param name="clsName">类名称</param>
    ''' <param name="propName">文件属性名称</param>
    ''' <returns>成功返回文件属性描述，失败返回空字符串</returns>
    ''' <remarks></remarks>
    Public Function GetPropOp(ByVal clsName As String, ByVal propName As String) As String
        Dim clsId As String
        Dim newrds As BaseDataReader
        Dim dataType As String
        Dim Props As String
        Dim sql As String
        clsId = BrlCommFunc.GetClassID(clsName)
        ' Builds the "@@"-separated operator list offered for a property. varchar, char, text and
        ' datetime get =, <>, Like and Not Like; any other datatype gets the six comparisons. For
        ' example, an int property yields "=@@<>@@<@@<=@@>@@>=".
        sql = "select * from classprops where lower(class)='" & SqlStr(LCase(clsId)) & "' and lower(name)='" & SqlStr(LCase(propName)) & "'"
        newrds = New BaseDataReader(sql)
        If Not newrds.Read() Then
            ' Three partrevision properties that have no classprops row get fixed operator lists
            ' matched by their resource captions.
            If LCase(clsId) = "partrevision" Then
                If propName = ResourceComm.GetResourceInfo("C_founder") Then
                    Props = "=@@<>@@Like@@Not Like"
                ElseIf propName = ResourceComm.GetResourceInfo("C_FounderTime") Or propName = ResourceComm.GetResourceInfo("C_FTime") Then
                    Props = "=@@<>@@<@@<=@@>@@>="
                ElseIf propName = ResourceComm.GetResourceInfo("C_note") Then
                    Props = "=@@<>@@Like@@Not Like"
                End If
            Else
                Props = ""
            End If
        Else
            dataType = Trim(newrds("datatype").ToString)
            If LCase(dataType) = "varchar" Or LCase(dataType) = "char" Or LCase(dataType) = "text" Or LCase(dataType) = "datetime" Then
                Props = "=@@<>@@Like@@Not Like"
            Else
                Props = "=@@<>@@<@@<=@@>@@>="
            End If
        End If
        newrds.Close()
        GetPropOp = Props
    End Function
    ''' <summary>
    ''' 保存统计集合
    ''' </summary>
    ''' <param name="strName">集合名称</param>
    ''' <param name="strDescription">集合描述</param>
    ''' <returns>成功返回空字符串，失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function SaveReportCollection(ByVal strName As String, ByVal strDescription As String) As String
        Dim sql As String
        Using connection As DbConnection = AccessDatabase.CreateConnection()
            connection.Open()
            Dim transaction As DbTransaction = connection.BeginTransaction()
            Try
                ' Saving replaces any collection with the same name, ignoring case, by deleting it
                ' and inserting again in one transaction.
                sql = "delete from assemblytype where lower(classname)='" & SqlStr(LCase(strName)) & "'"
                AccessDatabase.ExecuteNonQuery(sql, transaction)
                ' Single quotes become '~', so the stored description holds no quotes and is
                ' inserted without SqlStr. "name='A'" is stored as "name=~A~". GetDescription,
                ' GetPartSum and GetParts change '~' back before using the text as a condition.
                strDescription = Replace(strDescription, "'", "~")
                sql = "insert into assemblytype(classname,description) values('" & SqlStr(strName) & "','" & strDescription & "')"
                AccessDatabase.ExecuteNonQuery(sql, transaction)
                transaction.Commit()
                SaveReportCollection = ""
            Catch ex As Exception
                transaction.Rollback()
                SaveReportCollection = Err.Description
            End Try
        End Using
    End Function
    ''' <summary>
    ''' <b>功能描述：</b>获取统计名称的描述<br>
    ''' <b>输入参数：</b>strName;获取的名称<br>
    ''' <b>返回值：</b> Success：返回名称的描述<br>
    '''         Faile：返回相应错误信息  <br>
    ''' <b>例外处理:</b> none
    ''' </summary>
    ''' <param name="strName">获取的名称</param> 
    ''' <returns>成功：返回名称的描述  失败：返回相应错误信息</returns>
    Public Function GetDescription(ByVal strName As String) As String
        Dim sql As String

        sql = "select * from assemblytype where lower(classname)='" & SqlStr(LCase(strName)) & "'"
        Dim data As New BaseDataReader(sql)

        If Not data.Read() Then
            GetDescription = ""
        Else
            ' Reverses the '~' substitution made by SaveReportCollection, so callers see the
            ' condition text as originally entered. An unknown name returns "".
            GetDescription = Replace(Trim(data("Description").ToString), "~", "'")
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' <b>功能描述：</b>获取指定报表的默认统计集合<br>
    ''' <b>输入参数：</b>reportId:要获取的报表ID<br>
    ''' <b>返回值：</b> Success：返回统计集合名<br>
    '''         Faile：返回相应错误信息  <br>
    ''' <b>例外处理:</b> 获取错误
    ''' </summary>
    ''' <param name="reportId">要获取的报表ID</param> 
    ''' <returns>成功：返回统计集合名  失败：返回相应错误信息</returns>
    Public Function GetDefaultCollection(ByVal reportId As String) As String
        Dim sql As String
        sql = "select reporttype from reportdotinfo where oid='" & SqlStr(reportId) & "'"
        Dim data As New BaseDataReader(sql)

        If Not data.Read Then
            GetDefaultCollection = ""
        Else
            ' reporttype holds the collection name that SaveReport stored from its
            ' reportCollection argument.
            GetDefaultCollection = IIf(IsDBNull(data("reporttype").ToString), "", data("reporttype").ToString)
            GetDefaultCollection = Trim(GetDefaultCollection)
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 删除统计集合
    ''' </summary>
    ''' <param name="strName">统计集合名称</param>
    ''' <returns>成功返回空字符串，失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function DeleteReportCollection(ByVal strName As String) As String
        Dim sql As String
        ' A single statement with no transaction. A name that matches no row still returns "".
        sql = "delete from assemblytype where lower(classname)='" & SqlStr(LCase(strName)) & "'"
        Try
            AccessDatabase.ExecuteNonQuery(sql)
            DeleteReportCollection = ""
        Catch ex As Exception
            DeleteReportCollection = Err.Description
        End Try
    End Function
    ''' <summary>
    ''' 获取所有报表ID
    ''' </summary>
    ''' <returns>返回所有报表ID</returns>
    ''' <remarks></remarks>
    Public Function GetAllReportIds() As Collection
        Dim sql As String
        Dim col As New Collection
        sql = "select oid,dotclassname from reportdotinfo order by oid"
        Dim data As New BaseDataReader(sql)
        If Not data.HasRows Then
            data.Close()
            Return col
        End If

        Do While data.Read
            Dim cls As New Collection
            ' Each element holds a caption and then the oid. Reports saved with an empty class
            ' name get the C_drawmenu caption, and all others get C_genereport.
            If Trim(data("dotclassname").ToString) = "" Or IsDBNull(data("dotclassname").ToString) Then
                cls.Add(ResourceComm.GetResourceInfo("C_drawmenu"))
            Else
                cls.Add(ResourceComm.GetResourceInfo("C_genereport"))
            End If
            cls.Add(Trim(data("oid").ToString))
            col.Add(cls)
        Loop
        data.Close()
        Return col
    End Function
    ''' <summary>
    ''' 获取报表名称
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <returns>成功返回报表名称,失败返回空字符串</returns>
    ''' <remarks></remarks>
    Public Function GetReportName(ByVal reportId As String) As String
        Dim sql As String

        ' Both sides are upper-cased, so the lookup ignores case. GetReportDotFileName and
        ' GetReportRemark match the same way.
        sql = "select dotname from reportdotinfo where upper(oid)='" & SqlStr(UCase(reportId)) & "'"
        Dim data As New BaseDataReader(sql)
        If Not data.Read() Then
            GetReportName = ""
        Else
            GetReportName = Trim(data("DotName").ToString)
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 获取报表文件名
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <returns>成功返回报表文件名，失败返回空字符串(如果没找到返回空)</returns>
    ''' <remarks></remarks>
    Public Function GetReportDotFileName(ByVal reportId As String) As String
        Dim sql As String

        sql = "select dotfilename from reportdotinfo where upper(oid)='" & SqlStr(UCase(reportId)) & "'"
        Dim data As New BaseDataReader(sql)
        If Not data.Read() Then
            GetReportDotFileName = ""
        Else
            GetReportDotFileName = Trim(data("DotfileName").ToString)
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 获取报表描述
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <returns>成功返回报表描述,失败返回空字符串(如果没找到返回空)</returns>
    ''' <remarks></remarks>
    Public Function GetReportRemark(ByVal reportId As String) As String
        Dim sql As String
        sql = "select remark from reportdotinfo where upper(oid)='" & SqlStr(UCase(reportId)) & "'"
        Dim data As New BaseDataReader(sql)
        If Not data.Read() Then
            GetReportRemark = ""
        Else
            GetReportRemark = Trim(IIf(IsDBNull(data("remark").ToString), "", data("remark").ToString))
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 部件报表
    ''' </summary>
    ''' <param name="partId">产品编号</param>
    ''' <param name="statusID">配置状态编号</param>
    ''' <param name="strDate">指定生效日期</param>
    ''' <param name="IsSum">统计件次</param>
    ''' <param name="Viewtype">产品视图分类</param>
    ''' <param name="LayerNum">层次数</param>
    ''' <param name="bCfg">使用结构配置</param>
    ''' <param name="bDate">指定生效日期</param>
    ''' <param name="HasRootPart">包含顶层部件</param>
    ''' <param name="prdInnerCode">产品内码</param>
    ''' <param name="bProduct">部件报表或产品报表</param>
    ''' <param name="sWhere">条件</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function ExecPartReport(ByVal partId As String, _
                                    ByVal statusID As String, _
                                    ByVal strDate As String, _
                                    ByVal IsSum As Boolean, _
                                    ByVal Viewtype As Integer, _
                                    ByVal LayerNum As Integer, _
                                    ByVal bCfg As Boolean, _
                                    ByVal bDate As Boolean, _
                                    Optional ByVal HasRootPart As Boolean = True, _
                                    Optional ByVal PrdInnerCode As String = "", _
                                    Optional ByVal bProduct As Boolean = False, _
                                    Optional ByVal sWhere As String = "") As String
        ' Any error jumps to err_exec and returns its description. There is no transaction, so
        ' statements that already ran, such as the delete below, stay done.
        On Error GoTo err_exec
        CurPartId = partId
        m_StatusId = statusID
        ' sWhere becomes the host half of the scratch-row key. It defaults to the current host,
        ' and GetSysTotle passes "gettotle" so its total set never overwrites the rows of the
        ' report on screen.
        If sWhere = "" Then sWhere = g_PdmSystem.Host
        Dim PartName As String
        Dim ver As Integer
        Dim sSQL As String
        PartName = Part.PartCommFunc.GetPartName(CurPartId, 0)
        ' With bDate, the root version is the one effective at strDate; otherwise it is the
        ' highest version of the part.
        If bDate Then
            ver = CInt(Part.PartCommFunc.GetPartEffectiveVer(CurPartId, strDate))
        Else
            ver = Part.PartCommFunc.GetPartMaxVer(CurPartId)
        End If
        ' Clears the rows left by the previous run for this user and host before regenerating, so
        ' two runs never mix in one result.
        sSQL = "delete from pdm_bom_report where pdm_report_user='" & g_PdmSystem.CurUser & "' and pdm_report_host='" & SqlStr(sWhere) & "'"
        AccessDatabase.ExecuteNonQuery(sSQL)
        If Not bProduct Then
            If AccessDatabase.DatabaseType = "sql" Then
                ' Part reports pass "00" as the inner code, while product reports pass
                ' PrdInnerCode. The Boolean options are passed as 1 or 0.
                BRL.Common.StorageProcess.Sp_Bom_GetReport(0, g_PdmSystem.CurUser, sWhere, partId, PartName, ver, 1, statusID, "00", 1, LayerNum, IIf(IsSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, Viewtype)
            Else
                BRL.Common.StorageProcess.Sp_Bom_GetReport(0, g_PdmSystem.CurUser, sWhere, partId, PartName, ver, 1, statusID, "00", 1, LayerNum, IIf(IsSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, Viewtype)
            End If
        Else
            If AccessDatabase.DatabaseType = "sql" Then
                BRL.Common.StorageProcess.Sp_Bom_GetReport(0, g_PdmSystem.CurUser, sWhere, partId, PartName, ver, 1, statusID, PrdInnerCode, 1, LayerNum, IIf(IsSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, Viewtype)
            Else
                BRL.Common.StorageProcess.Sp_Bom_GetReport(0, g_PdmSystem.CurUser, sWhere, partId, PartName, ver, 1, statusID, PrdInnerCode, 1, LayerNum, IIf(IsSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, Viewtype)
            End If
        End If
        If HasRootPart Then

            ' Adds the root part as its own parent: pdm_count 0, level 1, number, sum and partnum
            ' 1, sumweight 0 and type -1, which GetReportData shows as a general part.
            sSQL = "insert into pdm_bom_report(pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level," & _
                "pdm_report_remark,pdm_report_partnum,pdm_report_sumweight,pdm_report_type) values(" & _
                "0,'" & g_PdmSystem.CurUser & "','" & SqlStr(sWhere) & "','" & SqlStr(partId) & "','" & SqlStr(PartName) & "'," & ver & "," & _
                "'" & SqlStr(partId) & "','" & SqlStr(PartName) & "'," & ver & ",1,1,1,'',1,0,-1)"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If

        ' pdm_report_jth receives each row's parent drawing number, joined on parent id and
        ' version. When both conditions hold, the tuhao update runs second and its value is the
        ' one kept.
        If g_ClientConfig.CdfjVer Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.jth " & _
                " where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & g_PdmSystem.CurUser & "' and r.pdm_report_host='" & SqlStr(sWhere) & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If

        If BrlCommFunc.PropIsExists("PartRevision", "tuhao") Then
            sSQL = "update pdm_bom_report r,partrevision p  set r.pdm_report_jth=p.tuhao where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver" & _
                   " and r.pdm_report_user='" & g_PdmSystem.CurUser & "' and r.pdm_report_host='" & SqlStr(sWhere) & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        Return ""
err_exec:
        Return Err.Description
    End Function
    ''' <summary>
    ''' 部件报表(用于流程表单全屏输出)
    ''' </summary>
    ''' <param name="partId">部件编号</param>
    ''' <param name="partVer">部件大版本号</param>
    ''' <param name="user">分配用户(也是search表的Id字段)</param>
    ''' <param name="statusId">配置状态编号</param>
    ''' <param name="strDate">指定生效日期</param>
    ''' <param name="isSum">统计件次</param>
    ''' <param name="viewType">产品视图分类</param>
    ''' <param name="layerNum">层次数</param>
    ''' <param name="bCfg">使用结构配置</param>
    ''' <param name="bDate">指定生效日期</param>
    ''' <param name="hasRootPart">包含顶层部件</param>
    ''' <param name="prdInnerCode">产品内码</param>
    ''' <param name="bProduct">部件报表或产品报表</param>
    ''' <param name="sWhere">条件(主机)</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function ExecPartReport(ByVal partId As String, _
                                    ByVal partVer As Integer, _
                                    ByVal user As String, _
                                    ByVal statusId As String, _
                                    ByVal strDate As String, _
                                    ByVal isSum As Boolean, _
                                    ByVal viewType As Integer, _
                                    ByVal layerNum As Integer, _
                                    ByVal bCfg As Boolean, _
                                    ByVal bDate As Boolean, _
                                    Optional ByVal hasRootPart As Boolean = True, _
                                    Optional ByVal prdInnerCode As String = "", _
                                    Optional ByVal bProduct As Boolean = False, _
                                    Optional ByVal sWhere As String = "") As String
        ' Unlike the first overload, the caller supplies the version and the user half of the key,
        ' so this overload can write rows under any user key, including the "_compare1" and
        ' "_compare2" keys that PsmCompareChange reads.
        On Error GoTo err_exec
        CurPartId = partId
        m_StatusId = statusId

        If sWhere = "" Then sWhere = g_PdmSystem.Host
        Dim partName As String
        Dim sSQL As String
        partName = Part.PartCommFunc.GetPartName(partId, 0)
        ' Every statement in this overload uses the given user, not the logged-in one, for both
        ' the delete and the later updates.
        sSQL = "delete from pdm_bom_report where pdm_report_user='" & SqlStr(user) & "' and pdm_report_host='" & SqlStr(sWhere) & "'"
        AccessDatabase.ExecuteNonQuery(sSQL)
        If Not bProduct Then
            If AccessDatabase.DatabaseType = "sql" Then
                Common.StorageProcess.Sp_Bom_GetReport(0, user, sWhere, partId, partName, partVer, 1, statusId, "00", 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            Else
                Common.StorageProcess.Sp_Bom_GetReport(0, user, sWhere, partId, partName, partVer, 1, statusId, "00", 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            End If

        Else
            If AccessDatabase.DatabaseType = "sql" Then
                Common.StorageProcess.Sp_Bom_GetReport(0, user, sWhere, partId, partName, partVer, 1, statusId, prdInnerCode, 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            Else
                Common.StorageProcess.Sp_Bom_GetReport(0, user, sWhere, partId, partName, partVer, 1, statusId, prdInnerCode, 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            End If

        End If
        If hasRootPart Then
            sSQL = "insert into pdm_bom_report(pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level," & _
                "pdm_report_remark,pdm_report_partnum,pdm_report_sumweight,pdm_report_type) values(" & _
                "0,'" & SqlStr(user) & "','" & SqlStr(sWhere) & "','" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & partVer & "," & _
                "'" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & partVer & ",1,1,1,'',1,0,-1)"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        If g_ClientConfig.CdfjVer Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.jth where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & SqlStr(user) & "' and r.pdm_report_host='" & SqlStr(sWhere) & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        If BrlCommFunc.PropIsExists("PartRevision", "tuhao") Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.tuhao where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver" & _
                   " and r.pdm_report_user='" & SqlStr(user) & "' and r.pdm_report_host='" & SqlStr(sWhere) & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        Return ""
err_exec:
        Return Err.Description
    End Function
    ''' <summary>
    ''' 更改对比(partId1 new partId2 old)
    ''' </summary>
    ''' <param name="partId1">新部件编号</param>
    ''' <param name="partVer1">新部件大版本号</param>
    ''' <param name="partId2">旧部件编号</param>
    ''' <param name="partVer2">旧部件大版本号</param>
    ''' <param name="isSum">是否按件次对比(True/False)</param>
    ''' <returns>返回更改后的结果集</returns>
    ''' <remarks></remarks>
    Public Function PsmCompareChange(ByRef partId1 As String, ByRef partVer1 As Short, ByRef partId2 As String, ByRef partVer2 As Short, ByVal isSum As Boolean) As String(,)
        ' Compares a new structure, stored under CurUser & "_compare1", with an old one under
        ' CurUser & "_compare2", both on the current host. It returns an 8-row array whose second
        ' index numbers the entries from 1. The rows are 0 child object id, 1 child version, 2 new
        ' quantity, 3 old quantity, 4 parent object id, 5 parent version, 6 change label and 7
        ' remark.
        Dim ListChange(,) As String
        Dim count As Integer
        Dim partReportData1 As New BaseDataSet("report1")
        Dim partReportData2 As New BaseDataSet("report2")
        Dim reportStr1, reportStr2 As String
        ' The report rows are joined twice to partrevision, once for the child and once for the
        ' parent, so the object ids of both can be reported.
        reportStr1 = "select *,sub.EvvovoObjectId as subEvvovoObjectId,super.EvvovoObjectId as  superEvvovoObjectId from pdm_bom_report,partrevision sub,partrevision super where pdm_report_user='" & g_PdmSystem.CurUser & "_compare1' and pdm_report_host='" & g_PdmSystem.Host & "' and pdm_report_superid = super.id and pdm_report_superver = super.version and pdm_report_subid = sub.id and pdm_report_subver = sub.version"
        partReportData1.DbSelectFullSql(reportStr1, BaseDataSet.SelectType.Fullset)
        reportStr2 = "select *,sub.EvvovoObjectId as subEvvovoObjectId,super.EvvovoObjectId as superEvvovoObjectId from pdm_bom_report,partrevision sub,partrevision super where pdm_report_user='" & g_PdmSystem.CurUser & "_compare2' and pdm_report_host='" & g_PdmSystem.Host & "' and pdm_report_superid = super.id and pdm_report_superver = super.version and pdm_report_subid = sub.id and pdm_report_subver = sub.version"
        partReportData2.DbSelectFullSql(reportStr2, BaseDataSet.SelectType.Fullset)

        ' First pass: each new row is looked up among the old rows to find quantity changes and
        ' additions.
        While Not partReportData1.EOF
            Dim matched As Boolean = False
            partReportData2.MoveFirst()
            While Not partReportData2.EOF
                ' With isSum, rows match on child id alone, whatever the parent, and
                ' pdm_report_sum is compared. Without it, the parent ids must also be equal and
                ' pdm_report_number is compared.
                If isSum = True Then
                    ' Same child, same version and same quantity is a match with no entry. A
                    ' quantity difference records "changed" whether or not the version also
                    ' differs, and a version-only difference is matched without an entry.
                    If Trim(partReportData1.CurrentDataRow("pdm_report_subid").ToString) = Trim(partReportData2.CurrentDataRow("pdm_report_subid").ToString) And partReportData1.CurrentDataRow("pdm_report_subver").ToString = partReportData2.CurrentDataRow("pdm_report_subver").ToString And CInt(partReportData1.CurrentDataRow("pdm_report_sum")) = CInt(partReportData2.CurrentDataRow("pdm_report_sum")) Then
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) = CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_sum")) <> CInt(partReportData2.CurrentDataRow("pdm_report_sum")) Then
                        count = count + 1
                        ' ReDim Preserve can only grow the last dimension, so entries are laid out
                        ' along the second index. Index 0 is never filled.
                        ReDim Preserve ListChange(7, count)
                        ListChange(0, count) = Trim(partReportData1.CurrentDataRow("subEvvovoObjectId"))
                        ListChange(1, count) = partReportData1.CurrentDataRow("pdm_report_subver")
                        ListChange(2, count) = IIf(isSum, partReportData1.CurrentDataRow("pdm_report_sum"), partReportData1.CurrentDataRow("pdm_report_number"))
                        ListChange(3, count) = IIf(isSum, partReportData2.CurrentDataRow("pdm_report_sum"), partReportData2.CurrentDataRow("pdm_report_number"))
                        ListChange(4, count) = ""
                        ListChange(5, count) = ""
                        ListChange(6, count) = ResourceComm.GetResourceInfo("M_ChangeTheNumber")
                        If IsDBNull(partReportData1.CurrentDataRow("pdm_report_remark")) Then
                            ListChange(7, count) = ""
                        Else
                            ListChange(7, count) = Trim(partReportData1.CurrentDataRow("pdm_report_remark"))
                        End If
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) <> CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_sum")) = CInt(partReportData2.CurrentDataRow("pdm_report_sum")) Then
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) <> CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_sum")) <> CInt(partReportData2.CurrentDataRow("pdm_report_sum")) Then
                        count = count + 1
                        ReDim Preserve ListChange(7, count)
                        ListChange(0, count) = Trim(partReportData1.CurrentDataRow("subEvvovoObjectId"))
                        ListChange(1, count) = partReportData1.CurrentDataRow("pdm_report_subver")
                        ListChange(2, count) = IIf(isSum, partReportData1.CurrentDataRow("pdm_report_sum"), partReportData1.CurrentDataRow("pdm_report_number"))
                        ListChange(3, count) = IIf(isSum, partReportData2.CurrentDataRow("pdm_report_sum"), partReportData2.CurrentDataRow("pdm_report_number"))
                        ListChange(4, count) = ""
                        ListChange(5, count) = ""
                        ListChange(6, count) = ResourceComm.GetResourceInfo("M_ChangeTheNumber")
                        If IsDBNull(partReportData1.CurrentDataRow("pdm_report_remark")) Then
                            ListChange(7, count) = ""
                        Else
                            ListChange(7, count) = Trim(partReportData1.CurrentDataRow("pdm_report_remark"))
                        End If
                        matched = True
                    End If
                ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_superid")) = Trim(partReportData2.CurrentDataRow("pdm_report_superid")) Then
                    If Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) = CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_number")) = CInt(partReportData2.CurrentDataRow("pdm_report_number")) Then
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) = CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_number")) <> CInt(partReportData2.CurrentDataRow("pdm_report_number")) Then
                        count = count + 1
                        ReDim Preserve ListChange(7, count)
                        ListChange(0, count) = Trim(partReportData1.CurrentDataRow("subEvvovoObjectId"))
                        ListChange(1, count) = partReportData1.CurrentDataRow("pdm_report_subver")
                        ListChange(2, count) = IIf(isSum, partReportData1.CurrentDataRow("pdm_report_sum"), partReportData1.CurrentDataRow("pdm_report_number"))
                        ListChange(3, count) = IIf(isSum, partReportData2.CurrentDataRow("pdm_report_sum"), partReportData2.CurrentDataRow("pdm_report_number"))
                        ListChange(4, count) = Trim(partReportData1.CurrentDataRow("superEvvovoObjectId"))
                        ListChange(5, count) = partReportData1.CurrentDataRow("pdm_report_superver")
                        ListChange(6, count) = ResourceComm.GetResourceInfo("M_ChangeTheNumber")
                        If IsDBNull(partReportData1.CurrentDataRow("pdm_report_remark")) Then
                            ListChange(7, count) = ""
                        Else
                            ListChange(7, count) = Trim(partReportData1.CurrentDataRow("pdm_report_remark"))
                        End If
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) <> CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_number")) = CInt(partReportData2.CurrentDataRow("pdm_report_number")) Then
                        matched = True
                    ElseIf Trim(partReportData1.CurrentDataRow("pdm_report_subid")) = Trim(partReportData2.CurrentDataRow("pdm_report_subid")) And CStr(partReportData1.CurrentDataRow("pdm_report_subver")) <> CStr(partReportData2.CurrentDataRow("pdm_report_subver")) And CInt(partReportData1.CurrentDataRow("pdm_report_number")) <> CInt(partReportData2.CurrentDataRow("pdm_report_number")) Then
                        count = count + 1
                        ReDim Preserve ListChange(7, count)
                        ListChange(0, count) = Trim(partReportData1.CurrentDataRow("subEvvovoObjectId"))
                        ListChange(1, count) = partReportData1.CurrentDataRow("pdm_report_subver")
                        ListChange(2, count) = IIf(isSum, partReportData1.CurrentDataRow("pdm_report_sum"), partReportData1.CurrentDataRow("pdm_report_number"))
                        ListChange(3, count) = IIf(isSum, partReportData2.CurrentDataRow("pdm_report_sum"), partReportData2.CurrentDataRow("pdm_report_number"))
                        ListChange(4, count) = Trim(partReportData1.CurrentDataRow("superEvvovoObjectId"))
                        ListChange(5, count) = partReportData1.CurrentDataRow("pdm_report_superver")
                        ListChange(6, count) = ResourceComm.GetResourceInfo("M_ChangeTheNumber")
                        If IsDBNull(partReportData1.CurrentDataRow("pdm_report_remark")) Then
                            ListChange(7, count) = ""
                        Else
                            ListChange(7, count) = Trim(partReportData1.CurrentDataRow("pdm_report_remark"))
                        End If
                        matched = True
                    End If
                End If
                ' Scanning stops at the first old row with the same key, so each new row is
                ' compared with that row only.
                If matched Then Exit While
                partReportData2.MoveNext()
            End While

            ' No old row with the same key means the child was added. The old quantity is left
            ' blank.
            If Not matched Then
                count = count + 1
                ReDim Preserve ListChange(7, count)
                ListChange(0, count) = Trim(partReportData1.CurrentDataRow("subEvvovoObjectId"))
                ListChange(1, count) = partReportData1.CurrentDataRow("pdm_report_subver")
                ListChange(2, count) = IIf(isSum, partReportData1.CurrentDataRow("pdm_report_sum"), partReportData1.CurrentDataRow("pdm_report_number"))
                ListChange(3, count) = ""
                ListChange(4, count) = Trim(partReportData1.CurrentDataRow("superEvvovoObjectId"))
                ListChange(5, count) = partReportData1.CurrentDataRow("pdm_report_superver")
                ListChange(6, count) = ResourceComm.GetResourceInfo("C_add")
                If IsDBNull(partReportData1.CurrentDataRow("pdm_report_remark")) Then
                    ListChange(7, count) = ""
                Else
                    ListChange(7, count) = Trim(partReportData1.CurrentDataRow("pdm_report_remark"))
                End If
            End If
            partReportData1.MoveNext()
        End While

        partReportData1.MoveFirst()
        partReportData2.MoveFirst()

        ' Second pass: old rows with no counterpart in the new set become "delete" entries.
        ' Matching here uses only the ids and ignores quantity and version.
        While Not partReportData2.EOF
            partReportData1.MoveFirst()

            Dim matched As Boolean = False
            While Not partReportData1.EOF
                If isSum = True Then
                    If Trim(partReportData2.CurrentDataRow("pdm_report_subid")) = Trim(partReportData1.CurrentDataRow("pdm_report_subid")) Then
                        matched = True
                        Exit While
                    End If
                Else
                    If Trim(partReportData1.CurrentDataRow("pdm_report_superid")) = Trim(partReportData2.CurrentDataRow("pdm_report_superid")) AndAlso Trim(partReportData2.CurrentDataRow("pdm_report_subid")) = Trim(partReportData1.CurrentDataRow("pdm_report_subid")) Then
                        matched = True
                        Exit While
                    End If
                End If

                partReportData1.MoveNext()
            End While

            If Not matched Then
                count = count + 1
                ReDim Preserve ListChange(7, count)
                ListChange(0, count) = Trim(partReportData2.CurrentDataRow("subEvvovoObjectId"))
                ListChange(1, count) = partReportData2.CurrentDataRow("pdm_report_subver")
                ListChange(2, count) = ""
                ListChange(3, count) = IIf(isSum, partReportData2.CurrentDataRow("pdm_report_sum"), partReportData2.CurrentDataRow("pdm_report_number"))
                ' In isSum mode the parent was not part of the match, so the parent columns are
                ' left blank.
                If isSum Then
                    ListChange(4, count) = ""
                    ListChange(5, count) = ""
                Else
                    ListChange(4, count) = Trim(partReportData2.CurrentDataRow("superEvvovoObjectId"))
                    ListChange(5, count) = partReportData2.CurrentDataRow("pdm_report_superver")
                End If
                ListChange(6, count) = ResourceComm.GetResourceInfo("C_delete")
                If IsDBNull(partReportData2.CurrentDataRow("pdm_report_remark")) Then
                    ListChange(7, count) = ""
                Else
                    ListChange(7, count) = Trim(partReportData2.CurrentDataRow("pdm_report_remark"))
                End If
            End If

            partReportData2.MoveNext()
        End While
        ' If no entry was recorded, ListChange was never dimensioned and the result is Nothing
        ' rather than an empty array.
        PsmCompareChange = ListChange
    End Function
    ''' <summary>
    ''' 获取部件数
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <param name="isSum">按件次对比为True,按零件号对比为False</param>
    ''' <param name="strDate">获取数据的时间</param>
    ''' <param name="viewType">视图</param>
    ''' <param name="strCollection"></param>
    ''' <param name="strSorting"></param>
    ''' <returns>成功返回部件数,失败返回0</returns>
    ''' <remarks></remarks>
    Public Function GetPartSum(ByVal reportId As String, _
                                ByVal isSum As Boolean, _
                                ByVal strDate As String, _
                                ByVal viewType As Integer, _
                                Optional ByVal strCollection As String = "", _
                                Optional ByVal strSorting As String = "pdm_count") As Integer
        Dim sql As String
        Dim data As BaseDataReader
        Dim sum As Integer
        Dim isCfgGroup, isCfgPart, isAvail, isPutout As Boolean
        Dim i, j, k, l As Integer
        Dim clsId(), partId(), tmpstr As String
        Dim strSQL1, strSQL2, strSQL3, whereStr, optionStr As String
        Dim docName, isAbandonId As String
        Dim Rds1 As BaseDataReader
        Dim CheckArr() As String
        ' Parts with status 16 are listed in a message box, one per line, and the report still
        ' continues. This runs before the error handler is set, so a failure here raises to the
        ' caller.
        sql = "select preport.pdm_report_subid from pdm_bom_report preport,partrevision  where preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and partrevision.status=16"
        data = New BaseDataReader(sql)
        isAbandonId = ""
        If data.HasRows Then
            Do While data.Read
                isAbandonId = isAbandonId & vbLf & Trim(data("pdm_report_subid").ToString)
            Loop
            MsgBox(ResourceComm.GetResourceInfoReplace("M_PartsHadBeAbandonedPCheck") & isAbandonId & vbLf & ResourceComm.GetResourceInfo("M_CtrlAndCCanCopyMessageContent"), MsgBoxStyle.Information)
        End If
        data.Close()
        ' The four flags are indexes 0 to 3 of CheckPsm. For example, "1@@0@@1@@0" turns on the
        ' group filter and available-only, and turns off the part filter and put-out-only.
        CheckArr = Split(CheckPsm, "@@")
        If CheckArr(0) = "1" Then
            isCfgGroup = True
        Else
            isCfgGroup = False
        End If
        If CheckArr(1) = "1" Then
            isCfgPart = True
        Else
            isCfgPart = False
        End If
        If CheckArr(2) = "1" Then
            isAvail = True
        Else
            isAvail = False
        End If
        If CheckArr(3) = "1" Then
            isPutout = True
        Else
            isPutout = False
        End If
        ' The default "pdm_count" is cleared, so the query later falls back to ordering by
        ' preport.pdm_report_orderidx.
        If (strSorting = "pdm_count") Then
            strSorting = ""
        End If
        ' From here on, any error shows the failing SQL in a message box and returns 0. A missing
        ' definition also exits with 0.
        On Error GoTo err_end
        sql = "select dotclassid from reportdotinfo where upper(oid)='" & SqlStr(UCase(reportId)) & "'"
        data = New BaseDataReader(sql)
        If Not data.Read Then
            data.Close()
            Exit Function
        End If
        tmpstr = Trim(data("dotclassid").ToString)
        data.Close()
        i = 0
        j = 0
        ' Counts '*' characters after the first position to find the number of classes. "*A*B*"
        ' has stars at 3 and 5, giving 2. A single class id has none, giving 0.
        For k = 2 To Len(tmpstr)
            If Trim(Mid(tmpstr, k, 1)) = "*" Then j = j + 1
        Next k
        ReDim partId(j), clsId(j)
        If j = 0 Then
            ' A plain part report also joins a second partrevision as super, which provides
            ' super.EvvovoObjectId, the column GetClsPropID maps the parent part id caption to.
            If LCase(tmpstr) = "partrevision" Then
                strSQL1 = "from pdm_bom_report preport,pmaster,partrevision ,partrevision super  where 1=1"
                strSQL1 = strSQL1 & " and preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_superid = super.id and preport.pdm_report_superver = super.version and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
            Else
                If Not tmpstr = "" Then
                    strSQL1 = "from pdm_bom_report as preport,parttodoc,pmaster,partrevision,partrevision super,pdmdocmaster," & tmpstr
                    ' The view test keeps a link only when its viewtype holds every bit of
                    ' viewType. With viewType 2, viewtype 3 passes because 3 and 2 is 2, while
                    ' viewtype 1 fails because 1 and 2 is 0.
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_superid = super.id and preport.pdm_report_superver = super.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and parttodoc.docid=" & tmpstr & ".oid  and parttodoc.docid=pdmdocmaster.oid and pdmdocmaster.currevision=" & tmpstr & ".version" & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and (parttodoc.viewtype band " & viewType & ")=" & viewType
                    Else
                        strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and parttodoc.docid=" & tmpstr & ".oid  and parttodoc.docid=pdmdocmaster.oid and pdmdocmaster.currevision=" & tmpstr & ".version" & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and parttodoc.viewtype band " & viewType & "=" & viewType
                    End If
                Else
                    ' An empty class id gives only part rows, with no document join.
                    strSQL1 = "from pdm_bom_report preport,pmaster,partrevision"
                    strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
                End If
            End If
        Else
            ' Splits "*A*B*" into clsId(0) = "A" (Mid from 2, length 1) and clsId(1) = "B" (Mid
            ' from 4, length 1). k always points one past the previous star.
            k = 2
            For l = 2 To Len(tmpstr)
                If Trim(Mid(tmpstr, l, 1)) = "*" Then
                    clsId(i) = Mid(tmpstr, k, l - k)
                    i = i + 1
                    k = l + 1
                End If
            Next l
            strSQL1 = " from pdm_bom_report preport,parttodoc,pmaster,partrevision,partrevision super,pdmdocmaster,pdmdoctype "
            whereStr = " where 1=1"
            If AccessDatabase.DatabaseType = "sql" Then
                optionStr = " and preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid and preport.pdm_report_superid = super.id and preport.pdm_report_superver = super.version  and preport.pdm_report_subver=parttodoc.partversion and pdmdocmaster.oid=parttodoc.docid  and pdmdoctype.name=pdmdocmaster.doctype  and (parttodoc.viewtype band " & viewType & ")=" & viewType
            Else
                optionStr = " and preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and pdmdocmaster.oid=parttodoc.docid  and pdmdoctype.name=pdmdocmaster.doctype and parttodoc.viewtype band " & viewType & "=" & viewType
            End If
            For i = 0 To j - 1
                If Not LCase(clsId(i)) = "partrevision" Then
                    strSQL1 = strSQL1 & "," & clsId(i)
                    ' With a date, documents are matched by oid only, and the version selected
                    ' later comes from PartToDoc.DocVersion. Without a date, only the document's
                    ' current revision is joined.
                    If strDate <> "" Then
                        optionStr = optionStr & " and parttodoc.docid=" & clsId(i) & ".oid "
                    Else
                        optionStr = optionStr & " and parttodoc.docid=" & clsId(i) & ".oid  and pdmdocmaster.currevision=" & clsId(i) & ".version"
                    End If
                    docName = clsId(i)
                End If
            Next i
            If strDate <> "" Then
                strSQL1 = strSQL1 & whereStr & optionStr & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and  (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "')))"
            Else
                strSQL1 = strSQL1 & whereStr & optionStr & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
            End If
        End If
        sql = "select "
        strSQL2 = "select * from reportfield where reportid='" & SqlStr(reportId) & "' order by fieldid"
        data = New BaseDataReader(strSQL2)
        If Not data.HasRows Then
            data.Close()
            MsgBox(ResourceComm.GetResourceInfo("M_ModErrorCannotGetPrintFieldInformation"), MsgBoxStyle.Information)
            Exit Function
        End If
        i = 0
        ' The select list follows fieldid order. A blank marker or an empty fieldorgid becomes the
        ' literal ' ', so the column positions still match the template's field order.
        Do While data.Read
            If i <> 0 Then
                sql = sql & ","
            End If
            i = i + 1
            If IsDBNull(data("fieldorgid").ToString) Then
                sql = sql & "' '"
            Else
                If Left(Trim(data("fieldorgid").ToString), 3) = ResourceComm.GetResourceInfo("C_blankfield") Then
                    sql = sql & "' '"
                ElseIf Trim(data("fieldorgid").ToString) = "" Then
                    sql = sql & "' '"
                Else
                    sql = sql + Trim(data("fieldorgid").ToString)
                End If
            End If
        Loop
        data.Close()

        optionStr = ""

        ' A value beginning "description:" carries the condition inline, and "description:" alone
        ' means no condition. Any other value is looked up as a saved collection and has its '~'
        ' restored to quotes.
        If strCollection <> "" Then
            If Left(strCollection, 12) = "description:" Then
                If Len(strCollection) <> Len("description:") Then
                    optionStr = " and " & Replace(strCollection, "description:", "")
                Else
                    optionStr = ""
                End If
            Else
                strSQL3 = "select description from assemblytype where classname='" & SqlStr(strCollection) & "'"
                Rds1 = New BaseDataReader(strSQL3)
                If Rds1.Read() Then
                    optionStr = " and  " & Replace(Trim(Rds1("Description").ToString), "~", "'") & " "
                Else
                    optionStr = ""
                End If
                Rds1.Close()
            End If
        Else
            optionStr = ""
        End If


        ' pmaster.attr is added for single-class reports. pmaster.id is always added because
        ' GetReportData reads the "id" column to compute totals, then leaves it out of its output.
        ' Multi-class reports also get the document status, type and revision columns.
        If j = 0 Then                           '只有一个类
            sql = sql & ",pmaster.attr "
        End If
        sql = sql & ",pmaster.id "
        If j > 0 Then                           '多个类
            If strDate <> "" Then
                sql = sql & ",pdmdocmaster.status, pdmdocmaster.doctype as doctypename,pdmdoctype.oid as doctypeoid,pdmdocmaster.oid as docoid ,PartToDoc.DocVersion as currevision"
            Else
                sql = sql & ",pdmdocmaster.status,pdmdocmaster.doctype as doctypename,pdmdoctype.oid as doctypeoid,pdmdocmaster.oid as docoid, pdmdocmaster.currevision  "
            End If
        End If
        sql = sql & vbCrLf & " " & strSQL1
        If Trim(optionStr) <> "" Then
            ' Opens a parenthesis after the first " and", and the ")" is appended after it. " and
            ' a=1 or b=2" becomes " and ( a=1 or b=2)", so an OR in a saved condition cannot widen
            ' the join.
            optionStr = Replace(optionStr, " and", " and (", 1, 1)
            sql = sql & optionStr & ")"
        End If
        If InStr(1, sql, "PartRevision.class") <> 0 Then
            sql = Replace(sql, "PartRevision.class", "Pmaster.class")
        End If
        ' Only the first occurrence is replaced, which is the one in the select list. The total
        ' weight becomes sum times unit weight, and the amount becomes sum times price.
        If InStr(1, sql, "preport.pdm_report_sumweight") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_sumweight", "'preport.pdm_report_sumweight' = preport.pdm_report_sum * partrevision.weight as pdm_report_sumweight", 1, 1)
        End If
        If InStr(1, sql, "preport.pdm_report_amount") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_amount", "'preport.pdm_report_amount' = preport.pdm_report_sum * partrevision.price as pdm_report_amount", 1, 1)
        End If
        ' The four system columns are selected as empty strings whose quoted alias keeps the
        ' dotted name, because GetReportData matches those exact names and fills the values in
        ' itself.
        If InStr(1, sql, "preport.pdm_report_sysprice") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_sysprice", "'preport.pdm_report_sysprice' = ''", 1, 1)
        End If
        If InStr(1, sql, "preport.pdm_report_sysweight") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_sysweight", "'preport.pdm_report_sysweight' = ''", 1, 1)
        End If
        If InStr(1, sql, "preport.pdm_report_sysamount") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_sysamount", "'preport.pdm_report_sysamount' = ''", 1, 1)
        End If
        If InStr(1, sql, "preport.pdm_report_syssumweight") <> 0 Then
            sql = Replace(sql, "preport.pdm_report_syssumweight", "'preport.pdm_report_syssumweight' = ''", 1, 1)
        End If
        strSQL1 = sql
        ' The group filter drops parts that have any document in the view. The part filter drops
        ' parts that appear as a parent in parttopart in the view, comparing keys built as
        ' "id^^version".
        If isCfgGroup = True Then
            sql = sql & " and (preport.pdm_report_subid not in (select distinct partid from parttodoc where (viewtype & " & viewType & "=" & viewType & ") )) "
        End If
        If isCfgPart = True Then
            sql = sql & " and (ltrim(rtrim(preport.pdm_report_subid)) + '^^' +str(preport.pdm_report_subver) not in (select  ltrim(rtrim(superid))+'^^' +str(superver)  from parttopart where (viewtype & " & viewType & "=" & viewType & ") ) ) "
        End If
        ' Only one of the two status flags adds a filter. When both or neither are set, part
        ' status is not restricted.
        If isAvail = True And isPutout = False Then
            sql = sql & " and (partrevision.status=1 and pmaster.attr=0)"
        ElseIf isAvail = False And isPutout = True Then
            sql = sql & " and (partrevision.status=2 and pmaster.attr=1)"
        End If
        If strSorting <> "" Then
            sql = sql & " order by " & strSorting
        Else
            sql = sql & " order by preport.pdm_report_orderidx"
        End If
        strSQL1 = sql

        ' Replaces ReportData with the new result, which later reads use, and returns its row
        ' count.
        ReportData = New BaseDataSet("table1")
        ReportData.DbSelectFullSql(strSQL1, BaseDataSet.SelectType.Fullset)

        Return ReportData.RecordCount

err_end:
        sum = 0
        MsgBox(ResourceComm.GetResourceInfo("M_ErrorPCheckSummaryConditionIfCorrectReason") & Err.Description & vbLf & ResourceComm.GetResourceInfo("M_SQLStatementBe") & sql, MsgBoxStyle.Information)
        Return sum
    End Function
    ''' <summary>
    ''' 部件订单报表生成
    ''' </summary>
    ''' <param name="partId">部件编号</param>
    ''' <param name="statusId">配置状态编号</param>
    ''' <param name="strDate">生效日期</param>
    ''' <param name="isSum">是否按件次对比，True按件次对比，false按零件号对比</param>
    ''' <param name="viewType">视图</param>
    ''' <param name="layerNum">层次数</param>
    ''' <param name="bCfg">是否按配置生成报表，True：按配置；False：不按配置</param>
    ''' <param name="bDate">生效日期(暂时无效)</param>
    ''' <param name="hasRootPart">包含顶层部件</param>
    ''' <param name="prdInnerCode">产品内码</param>
    ''' <param name="bProduct">产品报表 or 部件报表</param>
    ''' <param name="user">报表用户</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function ExecOrderReport(ByVal partId As String, _
                                    ByVal statusId As String, _
                                    ByVal OrderId As String, _
                                    ByVal strDate As String, _
                                    ByVal isSum As Boolean, _
                                    ByVal viewType As Integer, _
                                    ByVal layerNum As Integer, _
                                    ByVal bCfg As Boolean, _
                                    ByVal bDate As Boolean, _
                                    Optional ByVal hasRootPart As Boolean = True, _
                                    Optional ByVal prdInnerCode As String = "", _
                                    Optional ByVal bProduct As Boolean = False, _
                                    Optional ByVal user As String = "") As String
        On Error GoTo err_exec '定义出现异常的转向位置
        CurPartId = partId
        Dim partName As String
        Dim ver As Integer
        Dim sSQL As String
        partName = Part.PartCommFunc.GetPartName(partId, 0)
        ' The root version is always the one effective at strDate, whatever bDate says.
        ver = CInt(Part.PartCommFunc.GetPartEffVer(partId, strDate))
        If user = "" Then user = g_PdmSystem.CurUser
        sSQL = "delete from pdm_bom_report where pdm_report_user='" & SqlStr(user) & "' and pdm_report_host='" & g_PdmSystem.Host & "'"
        AccessDatabase.ExecuteNonQuery(sSQL)
        If AccessDatabase.DatabaseType = "sql" Then
            ' SQL Server uses exec with bare arguments, and other databases use call with
            ' parentheses. The order id is the last argument, and this call alone runs with
            ' CommandTimeout.
            sSQL = "exec sp_bom_getreport_forphoto 0,'" & SqlStr(user) & "','" & g_PdmSystem.Host & "','" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & ver & ",1,'" & SqlStr(statusId) & "','" & SqlStr(prdInnerCode) & "',1," & layerNum & "," & _
                    IIf(isSum, 1, 0).ToString & "," & _
                    IIf(bDate, 1, 0).ToString & "," & _
                    IIf(bCfg, 1, 0).ToString & ",'" & SqlStr(strDate) & "'," & _
                     viewType & ",'" & SqlStr(OrderId) & "'"
        Else
            sSQL = "call sp_bom_getreport_forphoto (0,'" & SqlStr(user) & "','" & g_PdmSystem.Host & "','" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & ver & ",1,'" & SqlStr(statusId) & "','" & SqlStr(prdInnerCode) & "',1," & layerNum & "," & _
                    IIf(isSum, 1, 0).ToString & "," & _
                    IIf(bDate, 1, 0).ToString & "," & _
                    IIf(bCfg, 1, 0).ToString & ",'" & SqlStr(strDate) & "'," & _
                     viewType & ",'" & SqlStr(OrderId) & "')"
        End If

        AccessDatabase.ExecuteNonQuery(sSQL, CommandTimeout)
        ' The root row has the same shape as in ExecPartReport, keyed by the given user and the
        ' current host.
        If hasRootPart Then
            sSQL = "insert into pdm_bom_report(pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level," & _
                "pdm_report_remark,pdm_report_partnum,pdm_report_sumweight,pdm_report_type) values(" & _
                "0,'" & SqlStr(user) & "','" & g_PdmSystem.Host & "','" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & ver & "," & _
                "'" & SqlStr(partId) & "','" & SqlStr(partName) & "'," & ver & ",1,1,1,'',1,0,-1)"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        If g_ClientConfig.CdfjVer Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.jth where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & SqlStr(user) & "' and r.pdm_report_host='" & g_PdmSystem.Host & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        If BrlCommFunc.PropIsExists("PartRevision", "tuhao") Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.tuhao where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & SqlStr(user) & "' and r.pdm_report_host='" & g_PdmSystem.Host & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        Return ""
err_exec:
        Return Err.Description
    End Function
    ''' <summary>
    ''' 关闭报表数据集
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseReportData()
        ' After this, GetReportData and the filter methods have no dataset to read until
        ' GetPartSum or GetParts runs again.
        ReportData = Nothing
    End Sub
    ''' <summary>
    ''' 关闭报表图纸数据集
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CloseReportDoc()
        ReportDocs = Nothing
    End Sub
    ''' <summary>
    ''' 获取报表数据集中指定记录字符串
    ''' </summary>
    ''' <param name="BK">报表集中指定记录</param>
    ''' <returns>返回获取的报表数据(注意：报表过滤，用Replace的时候，KeylString不可为空串,要求长度大于0)</returns>
    ''' <remarks></remarks>
    Public Function GetReportData(ByVal BK As Integer) As String
        Dim i As Integer
        Dim propId, propValue As String
        Dim reportStr As String
        Dim WeightStr As String = ""
        Dim PriceStr As String = ""
        Dim SumStr As String
        Dim partCount As String
        Dim amountStr As String
        Dim fieldValue As String
        Dim sumPriceStr As String
        Dim sumWeightStr As String
        Dim ncCode As String
        Dim WeightStr1 As String
        Dim PriceStr1 As String
        Dim outWeight As Boolean
        Dim outPrice As Boolean
        sumPriceStr = ""
        sumWeightStr = ""
        PriceStr1 = ""
        WeightStr1 = ""
        amountStr = ""
        partCount = ""
        ' BK selects the row to format. ReportData must already be filled by GetPartSum or
        ' GetParts.
        ReportData.MoveCurrentRow(BK)   '指针定位到相应的行

        outPrice = False
        outWeight = False
        reportStr = ""
        ' First pass only detects whether any system price or weight column was selected.
        ' Computing totals is expensive, so it is skipped when none was.
        For i = 0 To ReportData.Tables(0).Columns.Count - 1
            propId = LCase(Trim(ReportData.Tables(0).Columns(i).ColumnName))
            propValue = Trim(ReportData.CurrentDataRow(i).ToString)
            Select Case propId
                Case "preport.pdm_report_sysprice", "preport.pdm_report_sysamount"
                    outPrice = True
                Case "preport.pdm_report_sysweight", "preport.pdm_report_syssumweight"
                    outWeight = True
            End Select
        Next i


        If outPrice Or outWeight Then
            For i = 0 To ReportData.Tables(0).Columns.Count - 1
                propId = LCase(Trim(ReportData.Tables(0).Columns(i).ColumnName))
                propValue = Trim(ReportData.CurrentDataRow(i).ToString)
                Select Case propId
                    ' For the "id" column, the count comes from this part's row in the scratch
                    ' table, and GetSysTotle rebuilds the separate "gettotle" rows to total the
                    ' part's structure.
                    Case "id"
                        ncCode = propValue
                        SumStr = GetPartCountInStructure(ncCode).ToString
                        fieldValue = GetSysTotle(ncCode, outWeight, outPrice)
                        ' GetSysTotle answers "weight$$price", so index 0 is the weight and index
                        ' 1 the price.
                        WeightStr = Split(fieldValue, "$$")(0)
                        PriceStr = Split(fieldValue, "$$")(1)
                        sumPriceStr = CDbl(PriceStr) * CDbl(SumStr)
                        sumWeightStr = CDbl(WeightStr) * CDbl(SumStr)
                    Case "weight"
                        WeightStr1 = IIf(propValue = "", "0", propValue)
                    Case "price"
                        PriceStr1 = IIf(propValue = "", "0", propValue)
                End Select
            Next
        Else
            ' Without system columns every total is "0", and the row's own weight and price are
            ' not read.
            WeightStr = "0"
            PriceStr = "0"
            sumPriceStr = "0"
            sumWeightStr = "0"
            WeightStr1 = "0"
            PriceStr1 = "0"
        End If

        If SumStr = "" Then SumStr = "0"
        If WeightStr1 = "" Then WeightStr1 = "0"
        If PriceStr1 = "" Then PriceStr1 = "0"

        ' Both products use the part count from the structure. A weight of 2.5 and a count of 4
        ' give 10, and a price of 3 with the same count gives 12.
        partCount = CDbl(WeightStr1) * CDbl(SumStr)
        amountStr = CDbl(PriceStr1) * CDbl(SumStr)

        ' A system price of "0" falls back to the part's own price. With PriceStr "0", PriceStr1
        ' "3" and SumStr "4", the system price shows 3 and the system amount 12. Weight falls back
        ' the same way below.
        If PriceStr = "0" Then
            PriceStr = PriceStr1
            sumPriceStr = CDbl(PriceStr1) * CDbl(SumStr)
        Else
            sumPriceStr = CDbl(PriceStr) * CDbl(SumStr)
        End If

        If WeightStr = "0" Then
            WeightStr = WeightStr1
            sumWeightStr = CDbl(WeightStr1) * CDbl(SumStr)
        Else
            sumWeightStr = CDbl(WeightStr) * CDbl(SumStr)
        End If
        ' Document revision, type and oid values end with "__", and all other values with "@@".
        ' pdm_report_type is shown as a caption, with -1 and unknown values shown as a general
        ' part, and the id column is left out.
        For i = 0 To ReportData.Tables(0).Columns.Count - 1
            propId = LCase(Trim(ReportData.Tables(0).Columns(i).ColumnName))
            propValue = Trim(ReportData.CurrentDataRow(i).ToString)
            Select Case propId
                Case "currevision"
                    reportStr = reportStr & propValue & "__"
                Case "doctypename"
                    reportStr = reportStr & propValue & "__"
                Case "doctypeoid"
                    reportStr = reportStr & propValue & "__"
                Case "docoid"
                    reportStr = reportStr & propValue & "__"
                Case "pdm_report_type"
                    If propValue = "-1" Then
                        reportStr = reportStr & ResourceComm.GetResourceInfoReplace("M_GeneralPart") & "@@"
                    ElseIf propValue = "0" Then
                        reportStr = reportStr & ResourceComm.GetResourceInfo("C_OptionPart") & "@@"
                    ElseIf propValue = "1" Then
                        reportStr = reportStr & ResourceComm.GetResourceInfo("C_Functionalpart") & "@@"
                    Else
                        reportStr = reportStr & ResourceComm.GetResourceInfoReplace("M_GeneralPart") & "@@"
                    End If
                Case "preport.pdm_report_sysprice"
                    reportStr = reportStr & PriceStr & "@@"
                Case "preport.pdm_report_sysweight"
                    reportStr = reportStr & WeightStr & "@@"
                Case "preport.pdm_report_sysamount"
                    reportStr = reportStr & sumPriceStr & "@@"
                Case "preport.pdm_report_syssumweight"
                    reportStr = reportStr & sumWeightStr & "@@"
                Case "id"
                    reportStr = reportStr
                Case Else
                    reportStr = reportStr & propValue & "@@"
            End Select
        Next
        ' Cuts off the final two-character separator. This assumes at least one value was written.
        reportStr = Mid(reportStr, 1, Len(reportStr) - 2)
        Return reportStr
    End Function
    '获取部件的系统
    Private Function GetSysTotle(ByVal ObjID As String, ByVal outWeight As Boolean, ByVal outPrice As Boolean) As String
        ' Sums weight and price over the substructure of ObjID and returns them as
        ' "weight$$price". "0$$0" is returned when neither is wanted or the build fails.
        Dim TotlePriceStr As Double
        Dim TotleWeightStr As Double
        Dim dateStr As String
        dateStr = Format(Now(), "yyyy-MM-dd HH:mm")
        Dim partcount As Integer
        Dim intLayer As Integer = 10
        If Not outWeight And Not outPrice Then
            Return "0$$0"
        Else
            Dim rst As String
            Dim Clt As New Collection
            ' Builds the part's structure ten levels deep at its highest version, without a root
            ' row and without configuration, under the host key "gettotle". The current date is
            ' passed but not used because bDate is False.
            rst = ExecPartReport(ObjID, m_StatusId, dateStr, False, ViewType, intLayer, False, False, False, "", False, "gettotle")
            If rst = "" Then
                ' The summary rows are read from the "gettotle" set just built.
                Clt = Part.PartCommFunc.GetSumData("gettotle", outWeight, outPrice)
            Else
                Return "0$$0"
            End If
            If Clt Is Nothing Then Return "0$$0"
            Dim tempclt As Collection
            For partcount = 1 To Clt.Count
                tempclt = New Collection
                tempclt = Clt.Item(partcount)
                ' Rows with a zero sum add nothing, and a blank weight or price adds nothing
                ' either. Rows with weight 2 and sum 3, and weight 1.5 and sum 2, give a total
                ' weight of 9.
                If Not IsDBNull(tempclt("pdm_report_sum")) And CDbl(tempclt("pdm_report_sum")) <> 0 And tempclt("pdm_report_sum").ToString.Trim <> "" Then
                    If outWeight Then
                        If IsDBNull(tempclt("weight")) Or tempclt("weight").ToString.Trim = "" Then
                            TotleWeightStr = TotleWeightStr

                        Else
                            TotleWeightStr = TotleWeightStr + CDbl(tempclt("weight")) * CDbl(tempclt("pdm_report_sum"))
                        End If
                    Else
                        TotleWeightStr = 0
                    End If
                    If outPrice Then
                        If IsDBNull(tempclt("price")) Or tempclt("price").ToString.Trim = "" Then
                            TotlePriceStr = TotlePriceStr
                        Else
                            TotlePriceStr = TotlePriceStr + CDbl(tempclt("price")) * CDbl(tempclt("pdm_report_sum"))
                        End If
                    Else
                        TotlePriceStr = 0
                    End If
                End If
            Next
            Return TotleWeightStr & "$$" & TotlePriceStr
        End If
    End Function
    ''' <summary>
    ''' 生成图纸目录
    ''' </summary>
    ''' <param name="columnCol">属性集合</param>
    ''' <param name="docTypes">图纸类型(docTypes = "Assembly  Diagram@@运营件图样")</param>
    ''' <returns>成功返回生成的数据集,失败返回Nothing</returns>
    ''' <remarks></remarks>
    Public Function GetDrawingCatalog(ByVal columnCol As Collection, ByVal docTypes As String) As System.Data.DataTable
        Try
            '创建一个表
            Dim tabDrawing As System.Data.DataTable
            tabDrawing = New System.Data.DataTable("drawing") '定义表名

            Dim columnDepend As System.Data.DataColumn
            Dim i, j, k, t As Integer

            ' One DataTable column per caption in columnCol, plus CategoryID for the document type
            ' name. The aliases below must match these captions.
            For i = 1 To columnCol.Count
                columnDepend = New System.Data.DataColumn(columnCol(i).ToString()) '定义列名
                tabDrawing.Columns.Add(columnDepend) '给表添加列
            Next
            columnDepend = New System.Data.DataColumn("CategoryID") '定义列名
            tabDrawing.Columns.Add(columnDepend) '给表添加列

            Dim beanRow As System.Data.DataRow

            Dim docTypeId As String
            Dim oidStr As String
            Dim rds As BaseDataReader
            Dim docIds As String
            Dim propIds As String
            Dim docTypeNames() As String
            Dim data As BaseDataSet

            Dim colName As String
            Dim rowCount As Integer
            Dim Oid As String
            Dim clsId As String
            Dim version As String

            oidStr = ""
            propIds = ""
            docTypeNames = Split(docTypes, "@@")
            ' Starts at 1 because the list built by GetPartToDocTypes begins with "@@". "@@A@@B"
            ' splits into "", "A" and "B".
            For i = 1 To UBound(docTypeNames)
                clsId = docTypeNames(i)
                docTypeId = g_DocType.GetTypeId(clsId)
                ReportDocs.MoveFirst()
                oidStr = ""
                rowCount = 1
                version = ""
                ' Collects the document ids of this type from ReportDocs as a quoted,
                ' comma-separated list. GetPartToDocSum must have filled ReportDocs first.
                For j = 0 To ReportDocs.Tables(0).Rows.Count - 1
                    If clsId = ReportDocs.CurrentDataRow("doctypename").ToString() Then
                        Oid = ReportDocs.CurrentDataRow("docid").ToString()
                        oidStr = oidStr + "'" & SqlStr(Oid) & "',"
                        rowCount = rowCount + 1
                    End If
                    ReportDocs.MoveNext()
                Next
                '找到属性
                If oidStr.EndsWith(",") Then
                    oidStr = oidStr.Remove(oidStr.Length - 1, 1)
                    docIds = "select prop,name from classprops where class = '" & SqlStr(docTypeId) & "'"

                    rds = New BaseDataReader(docIds)
                    propIds = ""
                    ' Each class property whose display name is one of the captions is selected as
                    ' "prop as name". Properties not among the captions are ignored.
                    While rds.Read()
                        For k = 1 To columnCol.Count
                            If rds("name").ToString.Trim = columnCol(k).ToString() Then
                                propIds = propIds & rds("prop").ToString.Trim & " as " & rds("name").ToString.Trim & ","
                                Exit For
                            End If
                        Next
                    End While
                    rds.Close()

                    ' When no caption matches, propIds is empty, Left gets a negative length, and
                    ' the Catch returns Nothing.
                    propIds = Left(propIds, Len(propIds) - 1)
                    ' The correlated subquery keeps only the highest version of each document.
                    docIds = "select " & propIds & " from " & docTypeId & " where oid in (" & oidStr & ") and version = (select max(version) from " & docTypeId & " a where  a.oid = " & docTypeId & ".oid) "
                    data = New BaseDataSet(docTypeId)
                    data.DbSelectFullSql(docIds, BaseDataSet.SelectType.Fullset)
                    If data.RecordCount > 0 Then
                        data.MoveFirst()
                        For k = 0 To data.RecordCount - 1
                            beanRow = tabDrawing.Rows.Add()
                            ' Because columns were aliased to the captions, each value lands in
                            ' the DataTable column of the same name.
                            beanRow("CategoryID") = clsId
                            For t = 0 To data.DataSetColumns.Count - 1
                                colName = data.DataSetColumns(t).ColumnName
                                beanRow(colName) = data.CurrentDataRow(colName).ToString()
                            Next
                            data.MoveNext()
                        Next
                    End If
                End If
            Next
            Return tabDrawing
        Catch ex As Exception
            ' Any failure, including an unfilled ReportDocs, returns Nothing instead of a partial
            ' table.
            Return Nothing
        End Try
    End Function
    ''' <summary>
    ''' 获取报表的图纸文件(current)
    ''' </summary>
    ''' <param name="BK">数据集的位置</param>
    ''' <returns>返回报表图纸数据集中指定记录字符串</returns>
    ''' <remarks></remarks>
    Public Function GetReportDoc(ByVal BK As Integer) As String
        Dim i As Integer
        Dim propId, propValue As String
        Dim reportStr As String = ""
        ' Only the docid, docver, docname, doctypename and doctypeid columns are output, in the
        ' dataset's column order. Each value ends with "@@", and the last separator is cut off.
        ReportDocs.MoveCurrentRow(BK)   '指针定位到相应的行
        For i = 0 To ReportDocs.Tables(0).Columns.Count - 1
            propId = LCase(Trim(ReportDocs.Tables(0).Columns(i).ColumnName))
            propValue = IIf(IsDBNull(ReportDocs.CurrentDataRow(i).ToString), "", Trim(ReportDocs.CurrentDataRow(i).ToString))
            If propId = "docid" Then
                reportStr = reportStr & propValue & "@@"
            End If
            If propId = "docver" Then
                reportStr = reportStr & propValue & "@@"
            End If
            If propId = "docname" Then
                reportStr = reportStr & propValue & "@@"
            End If
            If propId = "doctypename" Then
                reportStr = reportStr & propValue & "@@"
            End If
            If propId = "doctypeid" Then
                reportStr = reportStr & propValue & "@@"
            End If
        Next
        reportStr = Mid(reportStr, 1, Len(reportStr) - 2)
        GetReportDoc = reportStr
    End Function
    ''' <summary>
    ''' 产品报表
    ''' </summary>
    ''' <param name="prdid">产品编号</param>
    ''' <param name="statusId">配置状态编号</param>
    ''' <param name="strDate">生效日期(指定生效日期)</param>
    ''' <param name="isSum">统计件次</param>
    ''' <param name="viewType">产品视图分类</param>
    ''' <param name="layerNum">层次数</param>
    ''' <param name="bCfg">是否按结构配置</param>
    ''' <param name="bDate">指定生效日期</param>
    ''' <param name="hasRootPart">包含顶层部件</param>
    ''' <returns>成功返回空字符串,失败返回失败信息</returns>
    ''' <remarks></remarks>
    Public Function ExecPrdReport(ByVal prdid As String, _
                                    ByVal statusId As String, _
                                    ByVal strDate As String, _
                                    ByVal isSum As Boolean, _
                                    ByVal viewType As Integer, _
                                    ByVal layerNum As Integer, _
                                    ByVal bCfg As Boolean, _
                                    ByVal bDate As Boolean, _
                                    Optional ByVal hasRootPart As Boolean = True) As String
        On Error GoTo err_exec '定义出现异常的转向位置
        CurPartId = prdid
        Dim innerCode As String
        Dim Rds As BaseDataReader
        Dim strSQL As String
        Dim i As Integer
        Dim partID As String
        Dim partVer As Integer
        Dim partName As String
        Dim partRpt As Collection
        Dim count As Long
        Dim sSQL As String

        ' Without an inner code for the product, the method stops with a message before touching
        ' the scratch rows.
        strSQL = "select innercode from product where productid='" & SqlStr(prdid) & "'"
        Rds = New BaseDataReader(strSQL)
        If Not Rds.Read Then
            ExecPrdReport = ResourceComm.GetResourceInfo("M_NoProductInternalCodePCheck")
            Rds.Close()
            Exit Function
        Else
            innerCode = Trim(Rds("InnerCode").ToString)
            Rds.Close()
        End If

        ' The parts come from GetPrdToPart, using the configuration codes for statusId. When none
        ' are found, a message naming the product and status is returned.
        partRpt = GetPrdToPart(prdid, statusId, viewType)       ''获取产品下的所有部件编号
        If partRpt.Count = 0 Then
            Return ResourceComm.GetResourceInfo("M_product") & " [" & prdid & "] " & ResourceComm.GetResourceInfo("M_InConfigurationState") & " [" & statusId & "] " & ResourceComm.GetResourceInfoReplace("M_NothingPart")
        End If

        ' The rows for the current user and host are cleared once, and all of the product's parts
        ' then append to the same set.
        sSQL = "delete from pdm_bom_report where pdm_report_user='" & g_PdmSystem.CurUser & "' and pdm_report_host='" & g_PdmSystem.Host & "'"
        AccessDatabase.ExecuteNonQuery(sSQL)
        count = 0

        For i = 1 To partRpt.Count
            partID = Trim(partRpt(i).ToString)
            partName = Part.PartCommFunc.GetPartName(partID, 0)
            partVer = CInt(Part.PartCommFunc.GetPartEffVer(partID, strDate))

            ' Each part's root row takes the current count, and the procedure receives the same
            ' count as its starting number.
            If hasRootPart Then
                sSQL = "insert into pdm_bom_report(pdm_count,pdm_report_user,pdm_report_host,pdm_report_superid,pdm_report_supername,pdm_report_superver," & _
                    "pdm_report_subid,pdm_report_subname,pdm_report_subver,pdm_report_number,pdm_report_sum,pdm_report_level," & _
                    "pdm_report_remark,pdm_report_partnum,pdm_report_sumweight,pdm_report_type) values(" & _
                    count & ",'" & g_PdmSystem.CurUser & "','" & g_PdmSystem.Host & "','" & SqlStr(partID) & "','" & SqlStr(partName) & "'," & partVer & "," & _
                    "'" & SqlStr(partID) & "','" & SqlStr(partName) & "'," & partVer & ",1,1,1,'',1,0,-1)"
                AccessDatabase.ExecuteNonQuery(sSQL)
            End If

            If AccessDatabase.DatabaseType = "sql" Then
                Common.StorageProcess.Sp_Bom_GetReport(CType(count, Integer), g_PdmSystem.CurUser, g_PdmSystem.Host, partID, partName, partVer, 1, statusId, innerCode, 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            Else
                Common.StorageProcess.Sp_Bom_GetReport(CType(count, Integer), g_PdmSystem.CurUser, g_PdmSystem.Host, partID, partName, partVer, 1, statusId, innerCode, 1, layerNum, IIf(isSum, 1, 0), IIf(bDate, 1, 0), IIf(bCfg, 1, 0), strDate, viewType)
            End If

            ' The next starting number is the highest pdm_count so far plus one. If one part's
            ' rows end at 14, the next part starts at 15. SQL Server uses top 1, and the other
            ' branch takes rownum 1 of a sorted subquery.
            If AccessDatabase.DatabaseType = "sql" Then
                strSQL = "select top 1 pdm_count from pdm_bom_report where pdm_report_user='" & g_PdmSystem.CurUser & "' and pdm_report_host='" & g_PdmSystem.Host & "' order by pdm_count desc"
            Else
                strSQL = "select pdm_count from (select pdm_count from pdm_bom_report where pdm_report_user='" & g_PdmSystem.CurUser & "' and pdm_report_host='" & g_PdmSystem.Host & "' order by pdm_count desc) where rownum=1"
            End If
            Rds = New BaseDataReader(strSQL)
            If Not Rds.Read Then
                count = 0
            Else
                count = CType(Rds("pdm_count"), Integer) + 1
            End If
            Rds.Close()
        Next i

        If g_ClientConfig.CdfjVer Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.jth where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & g_PdmSystem.CurUser & "' and r.pdm_report_host='" & g_PdmSystem.Host & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If

        If BrlCommFunc.PropIsExists("PartRevision", "tuhao") Then
            sSQL = "update pdm_bom_report r,partrevision p set r.pdm_report_jth=p.tuhao where p.id=r.pdm_report_superid and p.version=r.pdm_report_superver and r.pdm_report_user='" & g_PdmSystem.CurUser & "' and r.pdm_report_host='" & g_PdmSystem.Host & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
        End If
        Return ""
err_exec:
        Return Err.Description
    End Function
    ''' <summary>
    ''' 获取报表的图纸文件
    ''' </summary>
    ''' <returns>成功返回图纸文件集合,失败返回Nothing</returns>
    ''' <remarks></remarks>
    Public Function GetPartToDocs() As BaseDataSet
        Dim sql As String
        ' Returns a new dataset and does not store it in ReportDocs. The SQL Server branch selects
        ' no doctypeid column.
        If AccessDatabase.DatabaseType = "sql" Then
            sql = "SELECT report.pdm_report_subid AS partid, report.pdm_report_subname AS partname,  " & _
                         "PartToDoc.DocId AS docid, PartToDoc.DocName AS docname," & _
                         "PartToDoc.DocVersion AS docver, PartToDoc.TypeName AS doctypename, " & _
                         "report.pdm_report_superid as superid,report.pdm_report_level as level  " & _
                         "FROM pdm_bom_report report INNER JOIN  PartToDoc ON report.pdm_report_subid = PartToDoc.PartId AND " & _
                         " report.pdm_report_subver = PartToDoc.partVersion  WHERE (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "'))  and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and (parttodoc.viewtype band " & m_ViewType & ")=" & m_ViewType
        Else
            sql = "SELECT report.pdm_report_subid AS partid, report.pdm_report_subname AS partname,  " & _
                         "PartToDoc.DocId AS docid, PartToDoc.DocName AS docname," & _
                         "PartToDoc.DocVersion AS docver,  PartToDoc.TypeName AS doctypename,pdmdoctype.oid as doctypeid, " & _
                         " report.*,  partrevision.* " & _
                       " FROM pdm_bom_report report ,parttodoc,pdmdoctype,partrevision  " & _
                       "where report.pdm_report_subid = PartToDoc.PartId AND  " & _
                       "report.pdm_report_subver = PartToDoc.partVersion  and parttodoc.typename=pdmdoctype.name and pdmdoctype.name=parttodoc.typename  and partrevision.id=report.pdm_report_subid and partrevision.version=report.pdm_report_subver  and (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "'))  and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and (parttodoc.viewtype band " & m_ViewType & ")=" & m_ViewType
        End If
        GetPartToDocs = New BaseDataSet("table1")
        GetPartToDocs.DbSelectFullSql(sql, BaseDataSet.SelectType.Fullset)
    End Function
    ''' <summary>
    ''' 获取图纸个数
    ''' </summary>
    ''' <returns>返回图纸个数</returns>
    ''' <remarks></remarks>
    Public Function GetPartToDocSum() As Integer
        Dim sql As String
        Dim arrPsm() As String
        Dim isAvail As Boolean
        Dim isPuts As Boolean
        ' Rows are distinct, and the document version comes from pdmdocmaster's current revision.
        ' The SQL Server branch tests the view with band and the other branch with bitand.
        If AccessDatabase.DatabaseType = "sql" Then
            sql = "SELECT distinct report.pdm_report_subid AS partid, report.pdm_report_subname AS partname,  " & _
                         "PartToDoc.DocId AS docid, PartToDoc.DocName AS docname," & _
                         "PdmDocmaster.currevision AS docver,  PartToDoc.TypeName AS doctypename,pdmdoctype.oid as doctypeid, " & _
                         " report.*,  partrevision.* " & _
                       " FROM pdm_bom_report report ,parttodoc,pdmdoctype,partrevision,pdmdocmaster  " & _
                       "where report.pdm_report_subid = PartToDoc.PartId AND  " & _
                       "report.pdm_report_subver = PartToDoc.partVersion  and parttodoc.typename=pdmdoctype.name and pdmdoctype.name=parttodoc.typename  and partrevision.id=report.pdm_report_subid and partrevision.version=report.pdm_report_subver  and (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "'))  and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and pdmdocmaster.oid=parttodoc.docid and (parttodoc.viewtype band " & m_ViewType & ")=" & m_ViewType
        Else
            sql = "SELECT distinct report.pdm_report_subid AS partid, report.pdm_report_subname AS partname,  " & _
                         "PartToDoc.DocId AS docid, PartToDoc.DocName AS docname," & _
                         "PdmDocmaster.currevision AS docver,  PartToDoc.TypeName AS doctypename,pdmdoctype.oid as doctypeid, " & _
                         " report.*,  partrevision.* " & _
                       " FROM pdm_bom_report report ,parttodoc,pdmdoctype,partrevision,pdmdocmaster   " & _
                       "where report.pdm_report_subid = PartToDoc.PartId AND  " & _
                       "report.pdm_report_subver = PartToDoc.partVersion  and parttodoc.typename=pdmdoctype.name and pdmdoctype.name=parttodoc.typename  and partrevision.id=report.pdm_report_subid and partrevision.version=report.pdm_report_subver  and (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "'))  and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and pdmdocmaster.oid=parttodoc.docid and bitand(parttodoc.viewtype, " & m_ViewType & ")=" & m_ViewType
        End If

        ' Flags 2 and 3 of CheckPsm limit documents to status 8 or to status 1 when exactly one of
        ' them is set.
        arrPsm = Split(CheckPsm, "@@")
        If arrPsm(2) = "1" Then isAvail = True Else isAvail = False
        If arrPsm(3) = "1" Then isPuts = True Else isPuts = False

        If isAvail = True And isPuts = False Then
            sql = sql & " and (pdmdocmaster.status=8)"
        ElseIf isAvail = False And isPuts = True Then
            sql = sql & " and (pdmdocmaster.status=1)"
        End If

        sql = sql + " order by report.pdm_count"

        ' Replaces ReportDocs. An empty result is cleared and reported as 0.
        ReportDocs = New BaseDataSet("table1")
        ReportDocs.DbSelectFullSql(sql, BaseDataSet.SelectType.Fullset)

        If ReportDocs.EOF Then
            ReportDocs.Clear()
            GetPartToDocSum = 0
        Else
            GetPartToDocSum = ReportDocs.RecordCount
        End If
    End Function
    ''' <summary>
    ''' 获取过滤后的部件数
    ''' </summary>
    ''' <param name="strFilter">过滤条件串</param>
    ''' <returns>返回部件数</returns>
    ''' <remarks></remarks>
    Public Function GetFilterPartSum(ByVal strFilter As String) As Integer
        Dim sum As Integer
        ' The filter stays on ReportData, so the reads that follow see only the filtered rows.
        ReportData.Filter(strFilter)
        sum = ReportData.RecordCount
        If ReportData.RecordCount > 0 Then ReportData.MoveFirst()
        GetFilterPartSum = sum
    End Function
    ''' <summary>
    ''' 获取过滤后报表数据
    ''' </summary>
    ''' <param name="strFilter">过滤的字段</param>
    ''' <returns>返回过滤后的报表数据集</returns>
    ''' <remarks></remarks>
    Public Function GetFilterReportData(ByVal strFilter As String) As String
        Dim currentCount As Integer
        Dim i As Integer
        Dim propId, propValue As String
        Dim reportStr As String = ""

        currentCount = ReportData.RecordCount
        ' Positions on the row numbered by RecordCount. For pdm_report_type, values other than -1,
        ' 0 and 1 produce no output, unlike GetReportData, which shows them as a general part.
        ReportData.MoveCurrentRow(currentCount)
        For i = 0 To ReportData.Tables(0).Columns.Count - 1
            propId = LCase(Trim(ReportData.Tables(0).Columns(i).ColumnName))
            propValue = Trim(ReportData.CurrentDataRow(i).ToString)

            If LCase(Trim(propId)) <> "pdm_report_type" Then
                reportStr = reportStr & Trim(propValue) & "@@"
            ElseIf propValue = "-1" Then
                reportStr = reportStr & ResourceComm.GetResourceInfoReplace("M_GeneralPart") & "@@"
            ElseIf propValue = "0" Then
                reportStr = reportStr & ResourceComm.GetResourceInfo("C_OptionPart") & "@@"
            ElseIf propValue = "1" Then
                reportStr = reportStr & ResourceComm.GetResourceInfo("C_Functionalpart") & "@@"
            End If
        Next
        reportStr = Mid(reportStr, 1, Len(reportStr) - 2)
        GetFilterReportData = reportStr
    End Function
    ''' <summary>
    ''' 获取零部件数据集
    ''' </summary>
    ''' <param name="reportId">报表ID</param>
    ''' <param name="isSum">是否按件次统计</param>
    ''' <param name="strDate">生效日期</param>
    ''' <param name="viewType">视图</param>
    ''' <param name="strCollection">统计集合</param>
    ''' <param name="strSorting">排序方式</param>
    ''' <returns>返回部件数据集</returns>
    ''' <remarks></remarks>
    Public Function GetParts(ByVal reportId As String, ByVal isSum As Boolean, ByVal strDate As String, ByVal viewType As Integer, Optional ByVal strCollection As String = "", Optional ByVal strSorting As String = "pdm_count") As BaseDataSet
        ' Any error returns Nothing with a message. A missing report definition also exits with
        ' Nothing.
        On Error GoTo err_end
        Dim sql As String
        Dim data As BaseDataReader
        Dim i, j, k As Integer
        Dim clsId(), partId(), strSQL, partRev As String
        Dim strSQL1, strSQL2, strSQL3, optionStr As String
        Dim docName, propPs As String


        sql = "select dotclassid from reportdotinfo where upper(oid)='" & SqlStr(UCase(reportId)) & "'"
        data = New BaseDataReader(sql)
        If Not data.Read Then
            data.Close()
            Exit Function
        End If
        strSQL = Trim(data("dotclassid").ToString)
        data.Close()

        j = 0

        Dim li As Integer = 0
        ' Counts the '*' characters after the first position, as in GetPartSum, to decide between
        ' the single-class and multi-class queries.
        For k = 2 To Len(strSQL)
            If Trim(Mid(strSQL, k, 1)) = "*" Then
                li = li + 1
            End If
        Next k
        ReDim partId(li), clsId(li)
        If li = 0 Then
            If LCase(strSQL) = "partrevision" Then
                strSQL1 = "from pdm_bom_report preport,pmaster,partrevision"
                strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
            Else
                If Not strSQL = "" Then
                    strSQL1 = "from pdm_bom_report as preport,parttodoc,pmaster,partrevision,pdmdocmaster," & strSQL
                    If AccessDatabase.DatabaseType = "sql" Then
                        strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and parttodoc.docid=" & strSQL & ".oid  and parttodoc.docid=pdmdocmaster.oid and pdmdocmaster.currevision=" & strSQL & ".version" & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and (parttodoc.viewtype band " & viewType & ")=" & viewType
                    Else
                        strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and parttodoc.docid=" & strSQL & ".oid  and parttodoc.docid=pdmdocmaster.oid and pdmdocmaster.currevision=" & strSQL & ".version" & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and bitand(parttodoc.viewtype, " & viewType & ")=" & viewType
                    End If
                Else
                    strSQL1 = "from pdm_bom_report preport,pmaster,partrevision"
                    strSQL1 = strSQL1 & " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
                End If
            End If
        Else
            i = 2
            ' Splits "*A*B*" into the class ids A and B. j ends as the number of classes, and
            ' later decides which extra columns are selected.
            For k = 2 To Len(strSQL)
                If Trim(Mid(strSQL, k, 1)) = "*" Then
                    clsId(j) = Mid(strSQL, i, k - i)
                    j = j + 1
                    i = k + 1
                End If
            Next k
            strSQL1 = "from pdm_bom_report  preport,parttodoc,pmaster,partrevision,pdmdocmaster"
            If AccessDatabase.DatabaseType = "sql" Then
                optionStr = " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and pdmdocmaster.oid=parttodoc.docid and (parttodoc.viewtype band " & viewType & ")=" & viewType
            Else
                optionStr = " where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_subid=parttodoc.partid  and preport.pdm_report_subver=parttodoc.partversion and pdmdocmaster.oid=parttodoc.docid and bitand(parttodoc.viewtype, " & viewType & ")=" & viewType
            End If
            For i = 0 To j - 1
                If Not LCase(clsId(i)) = "partrevision" Then
                    strSQL1 = strSQL1 & "," & clsId(i)
                    If strDate <> "" Then
                        optionStr = optionStr & " and parttodoc.docid=" & clsId(i) & ".oid "
                    Else
                        optionStr = optionStr & " and parttodoc.docid=" & clsId(i) & ".oid " & " and pdmdocmaster.currevision=" & clsId(i) & ".version"
                    End If
                    docName = clsId(i)
                End If
            Next i
            If strDate <> "" Then
                strSQL1 = strSQL1 & optionStr & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "' and  (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "')))"
            Else
                strSQL1 = strSQL1 & optionStr & " and preport.pdm_report_user='" & g_PdmSystem.CurUser & "' and preport.pdm_report_host='" & g_PdmSystem.Host & "'"
            End If
        End If
        sql = "select "
        strSQL2 = "select * from reportfield where reportid='" & SqlStr(reportId) & "' order by fieldid"
        data = New BaseDataReader(strSQL2)
        ' Only the first field row's classid is checked. When it is blank, as for reports saved
        ' with no business class, every part and report column is selected.
        If Not data.Read Then
            data.Close()
            MsgBox(ResourceComm.GetResourceInfo("M_ModErrorCannotGetPrintFieldInformation"), MsgBoxStyle.Information)
            GetParts = Nothing
            Exit Function
        Else
            If Not Trim(data("classid").ToString) = "" Then
                i = 0
                ' Written as Do…Loop While because the first row has already been read above.
                Do
                    If i <> 0 Then
                        sql = sql & ","
                    End If
                    i = i + 1
                    If IsDBNull(data("fieldorgid").ToString) Then
                        sql = sql & "' '"
                    ElseIf Left(Trim(data("fieldorgid").ToString), 3) = ResourceComm.GetResourceInfo("C_blankfield") Then
                        sql = sql & "' '"
                    ElseIf Trim(data("fieldorgid").ToString) = "" Then
                        sql = sql & "' '"
                    Else
                        sql = sql + Trim(data("fieldorgid").ToString)
                    End If
                Loop While data.Read
            Else
                sql = sql & " partrevision.*,preport.* "
            End If
        End If
        data.Close()

        propPs = ""

        If strCollection <> "" Then
            ' Unlike GetPartSum, only saved collections are supported here, with no "description:"
            ' inline form.
            strSQL3 = "select * from AssemblyType where classname='" & SqlStr(strCollection) & "'"
            data = New BaseDataReader(strSQL3)
            If data.Read() Then
                propPs = " and " & Replace(Trim(data("Description").ToString), "~", "'")
            End If
            data.Close()
        End If

        If j = 0 Then
            sql = sql & ",pmaster.attr "
        End If
        If j > 0 Then
            If strDate <> "" Then
                sql = sql & ",pdmdocmaster.status, PartToDoc.DocVersion as currevision "
            Else
                sql = sql & ",pdmdocmaster.status, pdmdocmaster.currevision "
            End If
        End If
        sql = sql & " " & strSQL1
        If Trim(propPs) <> "" Then
            propPs = Replace(propPs, " and", " and (", 1, 1)
            sql = sql & propPs & ")"
        End If
        ReportData = New BaseDataSet("table1")
        If InStr(1, sql, "PartRevision.class") <> 0 Then
            sql = Replace(sql, "PartRevision.class", "Pmaster.class")
        End If

        ' The total weight uses the summed quantity when isSum is True and the per-structure
        ' partnum otherwise. Only the first occurrence is replaced.
        If (Not InStr(1, sql, "preport.pdm_report_sumweight") = 0) And isSum Then
            sql = Replace(sql, "preport.pdm_report_sumweight", "'preport.pdm_report_sumweight' = preport.pdm_report_sum * partrevision.weight", 1, 1)
        ElseIf (Not InStr(1, sql, "preport.pdm_report_sumweight") = 0) And Not isSum Then
            sql = Replace(sql, "preport.pdm_report_sumweight", "'preport.pdm_report_sumweight' = preport.pdm_report_partnum * partrevision.weight", 1, 1)
        End If
        partRev = sql
        ' Unlike GetPartSum, the default "pdm_count" is used directly as the sort column.
        If strSorting <> "" Then
            sql = sql & "  order by  " & strSorting
        Else
            sql = sql & "  order by preport.pdm_count "
        End If
        partRev = sql
        ReportData.DbSelectFullSql(partRev, BaseDataSet.SelectType.Fullset)
        Return ReportData

err_end:
        GetParts = Nothing
        MsgBox(ResourceComm.GetResourceInfo("M_ErrorPCheckSummaryConditionIfCorrect"), MsgBoxStyle.Information)
    End Function
    ''' <summary>
    ''' 为报表统计提供的对象类型
    ''' </summary>
    ''' <returns>返回对象类型集合</returns>
    ''' <remarks></remarks>
    Public Function GetPartsForRight() As Collection
        Dim sql As String
        Dim data As BaseDataReader
        Dim partCol As New Collection
        Dim singlePart As Collection
        If AccessDatabase.DatabaseType = "sql" Then
            sql = "select r.pdm_report_subid subId, p.type partType from pdm_bom_report r,partrevision p where r.pdm_report_subid=p.id and r.pdm_report_subver=p.version and r.pdm_report_user='" & g_PdmSystem.CurUser & "' and r.pdm_report_host='" & g_PdmSystem.Host & "'"
        Else
            ' The non-SQL-Server branch lower-cases both sides, so user and host match without
            ' regard to case.
            sql = "select r.pdm_report_subid subId, p.type partType from pdm_bom_report r,partrevision p where r.pdm_report_subid=p.id and r.pdm_report_subver=p.version and lower(r.pdm_report_user)='" & LCase(g_PdmSystem.CurUser) & "' and lower(r.pdm_report_host)='" & LCase(g_PdmSystem.Host) & "'"
        End If
        data = New BaseDataReader(sql)
        While data.Read
            singlePart = New Collection
            singlePart.Add(data("subId"))
            singlePart.Add(data("partType"))
            partCol.Add(singlePart)
        End While
        data.Close()
        Return partCol
    End Function
    ''' <summary>
    ''' 是否可以作用到多对象类型报表
    ''' </summary>
    ''' <param name="ReportId">报表ID</param>
    ''' <returns>设置成功返回True,失败返回False</returns>
    ''' <remarks></remarks>
    Public Function IsMultiClsReport(ByVal ReportId As String) As Boolean
        Dim sql As String
        Dim data As BaseDataReader
        sql = "select dotclassid from reportdotinfo where oid='" & SqlStr(ReportId) & "'"
        data = New BaseDataReader(sql)
        If Not data.Read Then
            IsMultiClsReport = False
        ElseIf InStr(1, Trim(data("dotclassid").ToString), "*") > 0 Then
            IsMultiClsReport = True
        Else
            IsMultiClsReport = False
        End If
        data.Close()
    End Function
    ''' <summary>
    ''' 获取部件到文档描述
    ''' </summary>
    ''' <returns>成功返回部件到文档描述,失败返回空字符串</returns>
    ''' <remarks></remarks>
    Public Function GetPartToDocTypes() As String
        Dim data As BaseDataReader
        Dim str As String
        Dim SQLStr As String
        If AccessDatabase.DatabaseType = "sql" Then
            ' Lists the distinct document type names linked to the report's parts in the view.
            ' Types whose oid begins with "change" or "putout" are left out.
            SQLStr = "SELECT distinct PartToDoc.TypeName AS doctypename " & _
                       " FROM pdm_bom_report report ,parttodoc,pdmdoctype,partrevision  " & _
                       "where report.pdm_report_subid = PartToDoc.PartId AND  " & _
                       "report.pdm_report_subver = PartToDoc.partVersion  and parttodoc.typename=pdmdoctype.name and pdmdoctype.name=parttodoc.typename " & _
                       " and (pdmdoctype.oid not like 'change%') and (pdmdoctype.oid not like 'putout%') " & _
                       " and partrevision.id=report.pdm_report_subid and partrevision.version=report.pdm_report_subver " & _
                       " and (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "')) " & _
                       " and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and (parttodoc.viewtype band " & m_ViewType & ")=" & m_ViewType & _
                       " order by PartToDoc.TypeName"
        Else
            SQLStr = "SELECT distinct PartToDoc.TypeName AS doctypename " & _
                      " FROM pdm_bom_report report ,parttodoc,pdmdoctype,partrevision  " & _
                      "where report.pdm_report_subid = PartToDoc.PartId AND  " & _
                      "report.pdm_report_subver = PartToDoc.partVersion  and parttodoc.typename=pdmdoctype.name and pdmdoctype.name=parttodoc.typename " & _
                      " and (pdmdoctype.oid not like 'change%') and (pdmdoctype.oid not like 'putout%') " & _
                      " and partrevision.id=report.pdm_report_subid and partrevision.version=report.pdm_report_subver " & _
                      " and (PartToDoc.PartId IN (SELECT distinct pdm_report_subid  FROM pdm_bom_report report WHERE (pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (pdm_report_host = '" & g_PdmSystem.Host & "')) " & _
                      " and (report.pdm_report_user ='" & g_PdmSystem.CurUser & "') AND (report.pdm_report_host = '" & g_PdmSystem.Host & "')) and bitand(parttodoc.viewtype, " & m_ViewType & ")=" & m_ViewType & _
                      " order by PartToDoc.TypeName"
        End If
        data = New BaseDataReader(SQLStr)
        If Not data.HasRows Then
            data.Close()
            GetPartToDocTypes = ""
        Else
            ' Starts with "@@" and then appends each name followed by "@@". "A" and "B" give
            ' "@@A@@B@@", cut to "@@A@@B", the leading-separator form GetDrawingCatalog expects.
            str = "@@"
            While data.Read
                str = str & Trim(data("DocTypeName").ToString) & "@@"
            End While
            data.Close()
            str = Mid(str, 1, Len(str) - 2)
            GetPartToDocTypes = str
        End If

    End Function
    ''' <summary>
    ''' 对外公开得到类属性编号的方法
    ''' </summary>
    ''' <param name="ClsPropName">类属性名称</param>
    ''' <param name="ClsName">类名称</param>
    ''' <returns>获得类属性编号</returns>
    ''' <remarks></remarks>
    Public Function ClsPropID(ByVal ClsPropName As String, ByVal ClsName As String) As String
        ClsPropID = GetClsPropID(ClsPropName, ClsName)
    End Function
    ''' <summary>
    ''' Turns a field caption into the column expression stored in reportfield.fieldorgid. An empty
    ''' result means the caption is unknown, which makes SaveReport roll back.
    ''' </summary>
    Private Function GetClsPropID(ByVal clsPropName As String, ByVal clsName As String) As String
        Dim clsId As String
        Dim newrds As BaseDataReader
        clsId = BrlCommFunc.GetClassID(clsName)
        ' When clsName equals the "l" resource, report captions map to fixed columns; any other
        ' class is looked up in classprops.
        If Not clsName = ResourceComm.GetResourceInfo("l") Then
            Dim sql As String = "select * from classprops where lower(class)='" & SqlStr(LCase(clsId)) & "' and  lower(name)='" & SqlStr(LCase(clsPropName)) & "'"
            newrds = New BaseDataReader(sql)
            If Not newrds.Read Then
                GetClsPropID = ""
            Else
                ' Qualified with the class id. A prop "weight" of class "partrevision" gives
                ' "partrevision.weight".
                GetClsPropID = clsId & "." & Trim(newrds("prop").ToString)
            End If
            newrds.Close()

        Else
            Select Case Trim(clsPropName)
                ' The captions map to columns of the preport, pmaster and super aliases that
                ' GetPartSum's FROM clauses provide.
                Case ResourceComm.GetResourceInfo("C_configpro")
                    '配置类属性
                    GetClsPropID = "preport.pdm_report_type"
                Case ResourceComm.GetResourceInfo("C_numberoflayer")
                    '所在层次
                    GetClsPropID = "preport.pdm_report_level"
                Case ResourceComm.GetResourceInfo("C_asspartid")
                    '所属部件编号  
                    GetClsPropID = "super.EvvovoObjectId"
                Case ResourceComm.GetResourceInfo("C_asspartname")
                    '所属部件名称
                    GetClsPropID = "preport.pdm_report_supername"
                Case ResourceComm.GetResourceInfo("C_quantity")
                    '数量  
                    GetClsPropID = "preport.pdm_report_number"
                Case ResourceComm.GetResourceInfo("C_total")
                    '总计   
                    GetClsPropID = "preport.pdm_report_sum"
                Case ResourceComm.GetResourceInfoReplace("C_LName")
                    '零件名称
                    GetClsPropID = "preport.pdm_report_subname"
                Case ResourceComm.GetResourceInfoReplace("C_partid")
                    '零件号
                    GetClsPropID = "pmaster.EvvovoObjectId"
                Case ResourceComm.GetResourceInfoReplace("M_PartType")
                    '部件类型
                    GetClsPropID = "pmaster.class"
                Case ResourceComm.GetResourceInfo("M_SystemProperty")
                    '系统属性
                    GetClsPropID = "pmaster.attr"
                Case ResourceComm.GetResourceInfo("M_seculevel")
                    '密级
                    GetClsPropID = "pmaster.securitylevel"
                Case ResourceComm.GetResourceInfo("C_note")
                    '描述
                    GetClsPropID = "preport.pdm_report_remark"
                Case ResourceComm.GetResourceInfo("C_grossweight")
                    '总重
                    GetClsPropID = "preport.pdm_report_sumweight"
                Case ResourceComm.GetResourceInfo("C_compoquant")
                    '数量
                    GetClsPropID = "preport.pdm_report_partnum"
                ' These literal captions map to the amount and system columns, which GetPartSum
                ' rewrites and GetReportData fills in.
                Case "总价"
                    '总价
                    GetClsPropID = "preport.pdm_report_amount"
                Case "系统单价"
                    GetClsPropID = "preport.pdm_report_sysprice"
                Case "系统单重"
                    GetClsPropID = "preport.pdm_report_sysweight"
                Case "系统总价"
                    GetClsPropID = "preport.pdm_report_sysamount"
                Case "系统总重"
                    GetClsPropID = "preport.pdm_report_syssumweight"
                Case ResourceComm.GetResourceInfo("C_asspartimgid")
                    ' 部件图纸号
                    If g_ClientConfig.CdfjVer Then
                        GetClsPropID = "preport.pdm_report_jth"
                    Else
                        GetClsPropID = "preport.pdm_report_jth"
                    End If
                Case ResourceComm.GetResourceInfo("C_serialNumber")
                    '序列号
                    GetClsPropID = "preport.pdm_report_serial"
                Case Else
                    ' A caption ending in the C_defrelpro text in parentheses has that suffix
                    ' removed, and the rest is looked up as a parttopart relation property.
                    If InStr(1, clsPropName, "(" & ResourceComm.GetResourceInfo("C_defrelpro") & ")") > 0 Then
                        Dim strsql As String
                        strsql = "select * from classprops where lower(class)='parttopart' and  lower(name)='" & SqlStr(LCase(Mid(clsPropName, 1, InStr(1, clsPropName, "(" & ResourceComm.GetResourceInfo("C_defrelpro") & ")") - 1))) & "'"
                        newrds = New BaseDataReader(strsql)
                        If Not newrds.Read Then
                            GetClsPropID = ""
                        Else
                            GetClsPropID = "parttopart." & Trim(newrds("prop").ToString)
                        End If
                        newrds.Close()
                    Else
                        Dim strsql As String = "select * from classprops where lower(class)='" & SqlStr(LCase(clsId)) & "' and  lower(name)='" & SqlStr(LCase(clsPropName)) & "'"
                        newrds = New BaseDataReader(strsql)

                        If Not newrds.Read Then
                            ' Creator, create time and effective time captions fall back to fixed
                            ' partrevision columns when classprops has no row for them.
                            If LCase(clsId) = "partrevision" Then
                                If clsPropName = ResourceComm.GetResourceInfo("C_founder") Then
                                    GetClsPropID = "partrevision.creater"
                                ElseIf clsPropName = ResourceComm.GetResourceInfo("C_createtime") Then
                                    GetClsPropID = "partrevision.createtime"
                                ElseIf clsPropName = ResourceComm.GetResourceInfo("C_FTime") Then
                                    GetClsPropID = "partrevision.effecttime"
                                End If
                            Else
                                GetClsPropID = ""
                            End If
                        Else
                            GetClsPropID = "partrevision." & Trim(newrds("prop").ToString)
                        End If
                        newrds.Close()
                    End If
            End Select
        End If
    End Function
#End Region
#Region "Private Function"
    Private Function GetPrdToPart(ByVal prdId As String, ByVal statusId As String, ByVal viewType As Integer) As Collection
        Dim conditions() As String
        Dim rds, rds1 As BaseDataReader
        Dim col As New Collection
        Dim i As Integer
        Dim innerCode As String = GetPrdInnerCode(prdId)
        Dim sqlcommand As String

        sqlcommand = "select * from UserCfgCode WHERE StatusId = '" & SqlStr(statusId) & "' and innercode='" & SqlStr(innerCode) & "'"
        rds = New BaseDataReader(sqlcommand)
        ' With no configuration codes for this status and inner code, every part linked to the
        ' product in the view is returned, ordered by part id.
        If Not rds.HasRows Then
            rds.Close()
            '取出所有没有配置的部件
            If AccessDatabase.DatabaseType = "sql" Then
                sqlcommand = "select * from producttopart where prdid='" & SqlStr(prdId) & "' and ((viewtype band " & viewType & ")=" & viewType & ") order by partid"
            Else
                sqlcommand = "select * from producttopart where prdid='" & SqlStr(prdId) & "' and bitand(viewtype ," & viewType & ")=" & viewType & " order by partid"
            End If
            rds = New BaseDataReader(sqlcommand)
            If rds.HasRows Then
                While rds.Read
                    col.Add(Trim(rds("PartId").ToString))
                End While
            End If
            rds.Close()
            Return col
        End If


        i = 1
        Do While rds.Read
            ' conditions is filled from index 1, so index 0 stays unused. Each entry is
            ' "SpecificationID", the C_equal text and "SpecificationCode", separated by spaces.
            ReDim Preserve conditions(i)
            conditions(i) = Trim(rds("SpecificationID").ToString) & " " & ResourceComm.GetResourceInfo("C_equal") & " " & Trim(rds("SpecificationCode").ToString)
            i = i + 1
        Loop
        rds.Close()
        For i = 1 To UBound(conditions)
            If AccessDatabase.DatabaseType = "sql" Then
                ' A condition row matches when its text contains the entry. Each matched part is
                ' confirmed in producttopart, and a part matched by several entries is added once
                ' for each match.
                sqlcommand = "select * from cfgprdcondition where condition like '%" & SqlStr(conditions(i)) & "%' and prdid='" & SqlStr(prdId) & "' and ((viewtype band " & viewType & ")=" & viewType & ")"
            Else
                sqlcommand = "select * from cfgprdcondition where condition like '%" & SqlStr(conditions(i)) & "%' and prdid='" & SqlStr(prdId) & "' and bitand(viewtype , " & viewType & ")=" & viewType & ""
            End If
            rds = New BaseDataReader(sqlcommand)
            If rds.HasRows Then
                While rds.Read
                    sqlcommand = "select partid from producttopart where prdid='" & SqlStr(prdId) & "' and partid='" & SqlStr(Trim(rds("PartId").ToString)) & "'"
                    rds1 = New BaseDataReader(sqlcommand)
                    If rds1.Read Then
                        col.Add(Trim(rds1("PartId").ToString))
                    End If
                    rds1.Close()
                End While
            End If
            rds.Close()
        Next
        Return col

    End Function

    '获取部件的分配数量
    Private Function GetPartCountInStructure(ByVal partID As String) As Long
        ' Reads the first scratch row for the part under the current user and host. A part with no
        ' row gives 0.
        Dim partCount As Long
        Dim strSql As String
        Dim data As BaseDataReader
        strSql = "select pdm_report_sum from pdm_bom_report where pdm_report_subid='" & SqlStr(partID) & "' and pdm_report_user='" & g_PdmSystem.CurUser & "' and pdm_report_host='" & g_PdmSystem.Host & "'"
        data = New BaseDataReader(strSql)
        If data.HasRows Then
            If data.Read Then
                partCount = CLng(data(0).ToString)
            End If
        Else
            partCount = 0
        End If
        data.Close()
        Return partCount
    End Function

    '转义SQL字符串值中的单引号
    Private Shared Function SqlStr(ByVal value As String) As String
        ' Doubles each single quote so the value can sit inside a quoted SQL literal. "it's"
        ' becomes "it''s".
        Return Replace(value, "'", "''")
    End Function

#End Region


End Class
