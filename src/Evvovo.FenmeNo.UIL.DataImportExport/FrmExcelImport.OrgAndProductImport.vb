' Imports rows from the form's LvData list view into the database as organisations or as products.
' It also writes a plain-text log of the import. OrgToDb and PrdToDb share one pattern: first they
' read the column map in propRel, where column 2 holds a property name and column 5 holds the
' list-view sub-item index. Then they walk each list-view row, advancing Progress, and append one
' message per outcome to the InTmp(3, n) array. At the end they pass that array to ImportLog,
' which overwrites the result file in the user's work folder.
Option Strict Off
Option Explicit On 
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp

Partial Public Class FrmExcelImport
    Inherits BRL.UserControl.CustomForm

    ''' <summary>
    ''' Returns True when the whole loop finishes and False if any exception escapes. Rows are never
    ''' imported in a batch: each row is written, and its transaction tasks are executed, before the
    ''' next row is read.
    ''' </summary>
    Private Function OrgToDb() As Boolean
        Dim i, row, propId, proporgid, propmber, propmanager, propvicemanager As Integer
        Dim TmpObjCol As Collection
        Dim Value, FatherCode As String
        Dim InTmp(,) As String
        Dim TmpRowCount As Integer
        Dim OrgOrgRel As New BRL.User.OrgOrgRel
        Dim PerORGRela As New BRL.User.OrgPerRel
        Dim org As ColProperties
        Dim CanImport As Boolean = False
        Dim LogInfo As String = String.Empty
        Try
            '从第二行开始循环
            TmpRowCount = 1
            ' Each matching map entry stores its column-5 index. An unmatched role stays 0. For
            ' the upper-org role, a column-5 value of 0 disables that role, and so do the manager
            ' roles. For propId, 0 simply reads the first sub-item.
            For i = 1 To UBound(propRel)
                If propRel(i, 2) = "id" Then
                    propId = CType(propRel(i, 5), Integer)
                End If
                If propRel(i, 2) = ResourceComm.GetResourceInfo("C_HigherOrg") Or propRel(i, 1) = ResourceComm.GetResourceInfo("C_HigherOrg") Then
                    proporgid = CType(propRel(i, 5), Integer)
                End If
                If propRel(i, 2) = "manager" Then
                    propmanager = CType(propRel(i, 5), Integer)
                End If
                If propRel(i, 2) = "vicemanager" Then
                    propvicemanager = CType(propRel(i, 5), Integer)
                End If


            Next
            org = New ColProperties
            org.ClsId = "org"
            org.ClassprosInitialize()
            ' LogInfo is declared once outside this loop. If no upper-org column is mapped, it
            ' keeps String.Empty, so every row is rejected by the empty check below.
            For row = 0 To Me.LvData.Items.Count - 1
                '进度条显示
                Progress.Increment(1)
                Value = Me.LvData.Items(row).SubItems(propId).Text.Trim()
                If proporgid > 0 Then
                    LogInfo = Me.LvData.Items(row).SubItems(proporgid).Text.Trim()
                End If
                '判断标识或上级是空
                If Value = "" Or LogInfo = "" Then
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LHNull")
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                    GoTo GotoNextRow
                Else
                    ' The literal rtenterprise, in any letter case, is accepted as a parent
                    ' without the lookup. Any other parent must already exist, matched by
                    ' upper-cased id.
                    If LCase(LogInfo) = "rtenterprise" Then
                    Else
                        ' Single quotes are doubled before the id goes into the SQL-style filter.
                        ' For example, O'Neil becomes upper(id)='O''NEIL'.
                        TmpObjCol = org.GetObjColWhere("upper(id)='" & Replace(UCase(LogInfo), "'", "''") & "'")
                        ' A Nothing result or an empty collection rejects the row here.
                        If TmpObjCol Is Nothing OrElse TmpObjCol.Count = 0 Then
                            ReDim Preserve InTmp(3, TmpRowCount)
                            InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LHIdNull") + LogInfo
                            InTmp(2, TmpRowCount) = ""
                            InTmp(3, TmpRowCount) = ""
                            TmpRowCount = TmpRowCount + 1
                            GoTo GotoNextRow
                        End If
                    End If
                End If

                ' The parent-child relation object is built now but is only stored after the
                ' organisation is written or updated.
                OrgOrgRel = New BRL.User.OrgOrgRel
                OrgOrgRel.ObjectOne = LogInfo
                OrgOrgRel.ObjectTwo = Value


                TmpObjCol = New Collection
                ' Only a Nothing result takes the create branch. Any returned collection leads to
                ' GetObj and EditObj on the existing id.
                TmpObjCol = org.GetObjColWhere("upper(id)='" & Replace(UCase(Value), "'", "''") & "'")
                '''''''''''''''''Create New Org Instance	
                If TmpObjCol Is Nothing Then
                    org.NewObj()
                    org.Item("createtime").Value = DelCommFunc.DatNow()
                    org.Item("creator").Value = Define.g_PdmSystem.CurUser
                    org.Item("status").Value = 0
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LOpNewOrg") + Value
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                Else
                    org.GetObj(Value)
                    org.EditObj()
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LOpRenewOrgId") + Value + ResourceComm.GetResourceInfo("C_DeNatureIdea")
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                End If
                ' An existing relation is left as is and gets no log entry. A missing one is
                ' created and logged.
                If OrgOrgRel.HasRelation() Then

                Else
                    OrgOrgRel.CreateRelation()
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LOpOrgid") + LogInfo + ResourceComm.GetResourceInfo("C_and") + Value + ResourceComm.GetResourceInfo("C_CCrelation")
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                End If
                ' Every mapped property except the upper-org column is copied from the row's text.
                ' This includes id, so the id column also fills the organisation's own id.
                For i = 1 To UBound(propRel)
                    If propRel(i, 2) <> "" And propRel(i, 2) <> ResourceComm.GetResourceInfo("C_HigherOrg") Then
                        org.Item(propRel(i, 2)).Value = Me.LvData.Items(row).SubItems(CInt(propRel(i, 5))).Text
                    End If
                Next
                '属性赋值
                If TmpObjCol Is Nothing Then
                    org.Item("status").Value = 0
                    org.Item("creator").Value = Define.g_PdmSystem.CurUser
                    org.Item("createTime").Value = DelCommFunc.DatNow()
                End If
                AccessDatabase.StartTransTasks()
                org.UpdateObj()
                ' The manager relation uses a fresh OrgPerRel. The vice-manager block below reuses
                ' whichever OrgPerRel object PerORGRela currently holds.
                If propmanager > 0 And Me.LvData.Items(row).SubItems(propmanager).Text <> "" Then
                    PerORGRela = New BRL.User.OrgPerRel
                    PerORGRela.ObjectOne = Value
                    PerORGRela.ObjectTwo = Me.LvData.Items(row).SubItems(propmanager).Text
                    PerORGRela.CreateRelation()
                End If
                If propvicemanager > 0 And Me.LvData.Items(row).SubItems(propvicemanager).Text <> "" Then
                    PerORGRela.ObjectOne = Value
                    PerORGRela.ObjectTwo = Me.LvData.Items(row).SubItems(propvicemanager).Text
                    PerORGRela.CreateRelation()
                End If
                ReDim Preserve InTmp(3, TmpRowCount)
                InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("C_LOrgid") + Value + ResourceComm.GetResourceInfo("C_IdeaImpFinish")
                InTmp(2, TmpRowCount) = ""
                InTmp(3, TmpRowCount) = ""
                TmpRowCount = TmpRowCount + 1
' Rejected rows jump here, so ExecuteTransTasks runs for them as well, even though StartTransTasks
' was not called for that row.
GotoNextRow:
                AccessDatabase.ExecuteTransTasks()
            Next
            ImportLog(InTmp, "else")
            org = Nothing

            OrgOrgRel = Nothing
            PerORGRela = Nothing
            CanImport = True
        Catch ex As Exception
            ' An exception returns False. ImportLog is not reached in that case, so the
            ' file from the previous run stays in place.
            MsgBox(ResourceComm.GetResourceInfo("M_ImpFltOR") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
            CanImport = False
        End Try
        Return CanImport
    End Function
    ''' <summary>
    ''' Rewrites the check-result file from scratch: a header line, a dashed separator, one line per
    ''' logged entry from index 1 upward, and a closing separator. type selects the layout. item,
    ''' doc and else print column 1 only. bom prints column 2, then column 1 in brackets, then a
    ''' fixed suffix. superpart reads four columns. An unknown type produces only the header and the
    ''' separators.
    ''' </summary>
    Private Function ImportLog(ByVal partInfo(,) As String, ByVal type As String) As Boolean
        ' Every error in this function is skipped and execution continues at the next statement.
        ' The function assigns no return value, so it returns the default False.
        On Error Resume Next
        Dim i As Integer
        Dim sFilename As String
        sFilename = Define.g_PdmSystem.WorkFolder + ResourceComm.GetResourceInfo("C_ExcelCheckresult")
        ' The old file is deleted first, so each import replaces the previous log instead of
        ' adding to it.
        System.IO.File.Delete(sFilename)
        System.GC.Collect()
        Dim sw As System.IO.StreamWriter = System.IO.File.CreateText(sFilename)
        sw.WriteLine(ResourceComm.GetResourceInfo("C_Excelexport"))
        sw.WriteLine("-------------------------------------------------------")
        Select Case type
            Case "item"
                For i = 1 To UBound(partInfo, 2)
                    sw.WriteLine(partInfo(1, i))
                Next
            Case "bom"
                For i = 1 To UBound(partInfo, 2)
                    sw.WriteLine(partInfo(2, i) + "[ " + partInfo(1, i) + " " + ResourceComm.GetResourceInfo("M_NullImpStp"))
                Next
            Case "doc"
                For i = 1 To UBound(partInfo, 2)
                    sw.WriteLine(partInfo(1, i))
                Next
            Case "superpart"
                For i = 1 To UBound(partInfo, 2)
                    ' Entries with an empty column 1 are skipped. A non-empty column 4 chooses the
                    ' layout that treats column 2 as the creator, column 3 as the revision and
                    ' column 4 as the status. Otherwise column 2 is the child and column 3 is the
                    ' status.
                    If partInfo(1, i) <> "" Then
                        If partInfo(4, i) <> "" Then
                            sw.WriteLine(ResourceComm.GetResourceInfo("M_FJ") + "[ " + partInfo(1, i) + " ]" + ResourceComm.GetResourceInfo("M_Founder") + "[ " + partInfo(2, i) + " ]," + ResourceComm.GetResourceInfo("M_reversionis") + partInfo(3, i) + "," + ResourceComm.GetResourceInfo("M_Status") + partInfo(4, i) + "。" + ResourceComm.GetResourceInfo("M_TDNotOp"))
                        Else
                            sw.WriteLine(ResourceComm.GetResourceInfo("M_FJ") + "[ " + partInfo(1, i) + " ]、" + ResourceComm.GetResourceInfo("M_LSon") + "[ " + partInfo(2, i) + " ]、" + ResourceComm.GetResourceInfo("M_FStatus") + partInfo(3, i) + "," + ResourceComm.GetResourceInfo("M_THRecords") + "。" + ResourceComm.GetResourceInfo("M_TDNotOp"))
                        End If
                    End If
                Next
            Case "else"
                For i = 1 To UBound(partInfo, 2)
                    sw.WriteLine(partInfo(1, i))
                Next
        End Select
        sw.WriteLine("-------------------------------------------------------")
        sw.Close()
        sw = Nothing
        sw.Dispose()
        System.GC.Collect()
    End Function
    ''' <summary>
    ''' Imports products into the class whose code is the name of the selected tree node. The node's
    ''' text becomes the typename of each new product. Each new product is also filed under its
    ''' category through a prdincat record. Unlike OrgToDb, this function uses no transaction calls.
    ''' </summary>
    Private Function PrdToDb() As Boolean
        Dim i, row, propId, proporgid As Integer
        Dim TmpObjCol As Collection
        Dim Value, FatherCode, code As String
        Dim InTmp(,) As String
        Dim TmpRowCount As Integer
        Dim Product, prdIncat As ColProperties
        Dim PrdCatCode As String = String.Empty, PrdParas As String = String.Empty
        Dim CanImport As Boolean = False
        Dim Prd As String = String.Empty, CatName As String = String.Empty
        Dim Addnew As Boolean = False
        Dim PrdClass As New BRL.Product.PDMProduct
        Dim Set_prdInfo(,) As String
        '从第二行开始循环
        TmpRowCount = 1
        Try
            ' SelectedNode must not be Nothing here. If it is, the resulting exception is caught
            ' below and the function returns False.
            PrdCatCode = Me.TvObj.SelectedNode.Name.Trim()
            PrdParas = Me.TvObj.SelectedNode.Text.Trim()
            Product = New ColProperties
            Product.ClsId = PrdCatCode
            Product.ClassprosInitialize()
            ' The ElseIf chain gives each map entry at most one role, checked in this order:
            ' productid, category label (column 3 or column 1), securitylevel. A mapped
            ' securitylevel column sets Addnew, which suppresses the default level of 3 for new
            ' products.
            For i = 1 To UBound(propRel)
                If Not propRel(i, 2) Is Nothing Then
                    If propRel(i, 2) = "productid" Then
                        propId = CType(propRel(i, 5), Integer)
                    ElseIf propRel(i, 3) = ResourceComm.GetResourceInfo("M_ProductClsss") Or propRel(i, 1) = ResourceComm.GetResourceInfo("M_ProductClsss") Then
                        proporgid = CType(propRel(i, 5), Integer)
                    ElseIf propRel(i, 2).Trim.ToLower = "securitylevel" Then
                        Addnew = True
                    End If
                End If
            Next
            ' With propId at 0 the function stops before touching any row. As a result, a product
            ' id mapped to the first sub-item is treated as unmapped.
            If propId = 0 Then
                MsgBox(ResourceComm.GetResourceInfo("M_SProductNRId"))
                Return False
            End If
            For row = 0 To Me.LvData.Items.Count - 1
                '进度条显示
                Progress.Increment(1)
                TmpObjCol = New Collection
                Prd = Me.LvData.Items(row).SubItems(propId).Text.Trim()
                If proporgid > 0 Then
                    CatName = Me.LvData.Items(row).SubItems(proporgid).Text.Trim()
                Else
                    CatName = String.Empty
                End If
                ' The product-type list is fetched again for every row. A row whose category name
                ' equals the column-2 text of any entry is rejected.
                Call PrdClass.GetPrdType(Set_prdInfo)
                For i = 1 To UBound(Set_prdInfo, 2)
                    If Set_prdInfo(2, i).Trim = CatName.Trim Then
                        ReDim Preserve InTmp(3, TmpRowCount)
                        InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_LImpNOp")
                        InTmp(2, TmpRowCount) = ""
                        InTmp(3, TmpRowCount) = ""
                        TmpRowCount = TmpRowCount + 1
                        GoTo GotoNextRow
                    End If
                Next
                '判断标识或上级是空
                If Prd = "" Or CatName = "" Then
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("M_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_LProductNullNOp")
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                Else
                    TmpObjCol = Product.GetObjColWhere("upper(productid)='" & Replace(Prd.ToUpper, "'", "''") & "'")
                    ''''''''Create New  Instance	
                    If TmpObjCol Is Nothing Then


                        Product.NewObj()
                        Product.Item("createtime").Value = DelCommFunc.DatNow()
                        Product.Item("creator").Value = Define.g_PdmSystem.CurUser
                        Product.Item("innercode").Value = Evvovo.FenmeNo.BRL.Product.ProductCommFunc.NewInnercode()
                        Product.Item("typename").Value = PrdParas
                        Product.Item("status").Value = 0
                        If Addnew = False Then
                            Product.Item("securitylevel").Value = 3
                        End If
                        For i = 1 To UBound(propRel)
                            ' Properties whose column 2 or column 3 equals the category label are
                            ' left out, because the category is stored through prdincat rather
                            ' than on the product.
                            If propRel(i, 2) <> "" And propRel(i, 2) <> ResourceComm.GetResourceInfo("M_ProductClsss") And propRel(i, 3) <> ResourceComm.GetResourceInfo("M_ProductClsss") Then
                                Product.Item(propRel(i, 2)).Value = Me.LvData.Items(row).SubItems(CInt(propRel(i, 5))).Text
                            End If
                        Next
                        ' Only a result of "0" is logged and followed by the prdincat record. Any
                        ' other result skips the row through Continue For, with no log entry.
                        If Product.UpdateObj = "0" Then
                            ReDim Preserve InTmp(3, TmpRowCount)
                            InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("TM_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_NewPdc") + Prd
                            InTmp(2, TmpRowCount) = ""
                            InTmp(3, TmpRowCount) = ""
                            TmpRowCount = TmpRowCount + 1
                            '声明物料保存目录信息实体
                            prdIncat = New ColProperties
                            prdIncat.ClsId = "prdincat"
                            prdIncat.ClassprosInitialize()
                            prdIncat.NewObj()
                            prdIncat.Item("categoryname").Value = CatName
                            ' The category record is tied to the product by the innercode just
                            ' generated, together with productid.
                            prdIncat.Item("innercode").Value = Product.Item("innercode").Value
                            prdIncat.Item("createtime").Value = DelCommFunc.DatNow()
                            prdIncat.Item("securitylevel").Value = 3
                            prdIncat.Item("status").Value = 0
                            prdIncat.Item("creator").Value = Define.g_PdmSystem.CurUser
                            prdIncat.Item("productid").Value = Prd
                            prdIncat.UpdateObj()
                            ReDim Preserve InTmp(3, TmpRowCount)
                            InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("TM_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_LOpNP") + Prd + ResourceComm.GetResourceInfo("M_ProductClsss") + ResourceComm.GetResourceInfo("M_As") + CatName
                            InTmp(2, TmpRowCount) = ""
                            InTmp(3, TmpRowCount) = ""
                            TmpRowCount = TmpRowCount + 1
                        Else
                            Continue For
                        End If
                    Else
                        ' The existing product is re-read by an exact match on productid and
                        ' innercode, whereas the lookup above was case-insensitive. The returned
                        ' object replaces Product, so later rows work through this instance.
                        code = PrdClass.GetInnerCode(Prd)
                        Product = Product.GetObjWhere("  productid='" & Replace(Prd, "'", "''") & "'  and innercode='" & Replace(code, "'", "''") & "'", False)
                        For i = 1 To UBound(propRel)
                            If propRel(i, 2) <> "" And propRel(i, 2) <> ResourceComm.GetResourceInfo("M_ProductClsss") And propRel(i, 3) <> ResourceComm.GetResourceInfo("M_ProductClsss") Then
                                Product.Item(propRel(i, 2)).Value = Me.LvData.Items(row).SubItems(CInt(propRel(i, 5))).Text
                            End If
                        Next
                        ' Here the imported values are assigned before EditObj, which is the
                        ' opposite order from OrgToDb.
                        Product.EditObj()
                        If Product.UpdateObj = "0" Then


                            ReDim Preserve InTmp(3, TmpRowCount)
                            InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("TM_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_LOpRNPdc") + Prd + ResourceComm.GetResourceInfo("C_DeNatureIdea")
                            InTmp(2, TmpRowCount) = ""
                            InTmp(3, TmpRowCount) = ""
                            TmpRowCount = TmpRowCount + 1

                        Else
                            Continue For
                        End If
                    End If
                    ' A successful new or updated product therefore leaves two log lines, the
                    ' action line and this completion line. Rejections use the M_di prefix, while
                    ' these lines use TM_di.
                    ReDim Preserve InTmp(3, TmpRowCount)
                    InTmp(1, TmpRowCount) = ResourceComm.GetResourceInfo("TM_di") + "  " + CType(row + 1, String) + "  " + ResourceComm.GetResourceInfo("M_LPdc") + Prd + ResourceComm.GetResourceInfo("C_IdeaImpFinish")
                    InTmp(2, TmpRowCount) = ""
                    InTmp(3, TmpRowCount) = ""
                    TmpRowCount = TmpRowCount + 1
                End If
GotoNextRow:
            Next
            ImportLog(InTmp, "else")
            '对象释放
            Product = Nothing
            prdIncat = Nothing
            CanImport = True
        Catch ex As Exception
            ' As in OrgToDb, a failure returns False.
            MsgBox(ResourceComm.GetResourceInfo("M_ImpFltOR") & vbLf & ResourceComm.GetResourceInfo("M_ErrorReason") & ex.Message, MsgBoxStyle.Information)
            CanImport = False

        End Try
        Return CanImport
    End Function

    ''' <summary>
    ''' The folder control is set to its null type before InitControl runs. The tree is filled and
    ''' the form is resized before the text resources are applied.
    ''' </summary>
    Private Sub FrmExcelImport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.CtrlFolder.FolderType = Evvovo.FenmeNo.UIL.Common.FolderTree.em_FolderType.em_NullType
        Me.InitTvObj()

        Me.ResizeForm()
        Me.CtrlFolder.InitControl()
        Me.InitText()
    End Sub
End Class
