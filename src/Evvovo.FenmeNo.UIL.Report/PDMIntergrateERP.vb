' Copies ERP bill-of-material and item keys into the staging tables zbomtmp and zitemtmp, then
' compares them with zitemtmp1 and zbomtmp1 and writes a status on each difference. InitErpCol
' must run first: it loads the shared collections that name the ERP schema, tables, columns and
' filters. DbType reads the ERP connection string to pick SQL Server or Oracle syntax. UpdateERP
' then refreshes the staging tables, and CompareERP tags rows as added, new, deleted or modified,
' each in its own transaction on cnnERP. Failures come back as a message string rather than an
' exception, and ChangePartType maps a part type to an ERP type code.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.DEL
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.DEL.Common

Public Class PDMIntergrateERP
    '保存SAP配置信息
    Public Shared ColERP As Collection 'ERP结构表
    ''' <summary>
    ''' Built the same way from the item table line. UpdateERP looks up the schema, table and part
    ''' id column by resource-text keys.
    ''' </summary>
    Public Shared ColItemERP As Collection 'ERP物料表
    ''' <summary>
    ''' Each entry is an unsplit "column,value" string. UpdateERP reads only the first entry, so a
    ''' second filter line of the same kind has no effect there.
    ''' </summary>
    Public Shared ColItemERPFilter As Collection '物料筛选类型
    Public Shared ColBomERPFilter As Collection 'BOM筛选类型
    'pdm和erp已连接的数据库
    Public Shared cnnPDM As System.Data.Common.DbConnection
    Public Shared cnnERP As System.Data.Common.DbConnection
    '声明一个reader对象，用来接受查询结果
    Public Shared DReader As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader
    ''' <summary>
    ''' This is an instance field, while the collections and connections are shared, so DbType must
    ''' run on the same object that calls UpdateERP or CompareERP. Any value other than "sql"
    ''' selects Oracle syntax. That includes Nothing, because VB compares a Nothing string as "".
    ''' </summary>
    Public GDBtype As String '数据库类型
    ''' <summary>
    ''' UpdateERP and CompareERP each begin a new transaction on cnnERP and assign it here,
    ''' replacing the one from the previous call.
    ''' </summary>
    Public Shared TransERP As System.Data.Common.DbTransaction, TransPDM As System.Data.Common.DbTransaction
    Public DirName1 As String
    Public n As Integer '当前处理产品序号

    '判断连接的类型：SQL or oracle
    Public Sub DbType()
        ' When the connection string is empty, GDBtype keeps its earlier value. cnnERP must
        ' already be assigned.
        If cnnERP.ConnectionString <> "" Then
            ' The string is lowercased first, so the provider name matches in any case. Every
            ' other provider is treated as SQL Server.
            If InStr(1, LCase(cnnERP.ConnectionString), "oraoledb") > 0 Then
                GDBtype = "ora"
            Else
                GDBtype = "sql"
            End If
        End If
    End Sub

    '说明：读取SAP配置文件
    Public Function InitErpCol() As String
        Dim ErrString As String
        Dim iCount As Integer
        Dim fn As Integer
        Dim pos As Integer
        Dim param() As String
        Dim param1() As String 'BomERP表结构分割后存放数组
        Dim TmpString As String
        Dim IniFile As String

        fn = FreeFile()

        ' The file is looked for beside the running executable. If it is missing, the method
        ' returns before the collections are recreated, so any earlier configuration stays loaded.
        IniFile = My.Application.Info.DirectoryPath & "\pdm_erp_integrate.ini"

        If Len(Dir(IniFile)) = 0 Then
            Return (ResourceComm.GetResourceInfo("M_readsapintconffail"))
        End If

        ' From here on, a runtime error jumps to errline. That path closes the file, clears ColERP
        ' and ColItemERP, and returns the check message, but the two filter collections keep
        ' whatever was already added.
        On Error GoTo errline
        ' New collections on every call stop a reload from clashing with keys from an earlier run.
        ' A key repeated within one file still raises an error and lands in errline.
        ColERP = New Collection
        ColItemERP = New Collection
        ColBomERPFilter = New Collection
        ColItemERPFilter = New Collection

        FileOpen(fn, IniFile, OpenMode.Input)

        Do While Not EOF(fn)
            TmpString = LineInput(fn)
            ' The line is trimmed and upper-cased before matching, and blank lines are skipped.
            TmpString = Trim(UCase(TmpString))
            If Len(TmpString) > 0 Then
                '读取BOMERP表结构
                pos = InStr(TmpString, ResourceComm.GetResourceInfo("C_sapstrutable") & ":")
                If pos > 0 Then
                    ' Mid is 1-based, so the seven characters starting where the key was found are
                    ' dropped, and the key and its colon are taken to fill them. For example, with
                    ' a match at position 1, text from character 8 onward is kept.
                    TmpString = Mid(TmpString, pos + 7)
                    ' For example, "A,X;B,Y" adds item X under key A and item Y under key B. An
                    ' element with no comma has no second part and errors into errline. A trailing
                    ' semicolon produces such an empty element.
                    param1 = Split(TmpString, ";")
                    For iCount = 0 To UBound(param1)
                        param = Split(param1(iCount), ",")
                        ColERP.Add(Trim(param(1)), Trim(param(0)))
                    Next
                Else
                    '读取物料表结构
                    pos = InStr(TmpString, ResourceComm.GetResourceInfo("C_sapmatertable") & ":")
                    If pos > 0 Then
                        ' The item table line uses the same seven-character skip and the same
                        ' "key,item" pairs.
                        TmpString = Mid(TmpString, pos + 7)
                        param1 = Split(TmpString, ";")
                        For iCount = 0 To UBound(param1)
                            param = Split(param1(iCount), ",")
                            ColItemERP.Add(Trim(param(1)), Trim(param(0)))
                        Next
                    Else
                        '读取BOM筛选类型
                        pos = InStr(TmpString, ResourceComm.GetResourceInfo("C_sapstrutabfiler") & ":")
                        If pos > 0 Then
                            ' Filter lines skip eleven characters, and the rest is stored whole.
                            ' UpdateERP splits it later.
                            TmpString = Mid(TmpString, pos + 11)
                            ColBomERPFilter.Add(Trim(TmpString))
                            '读取物料筛选类型
                        Else
                            pos = InStr(TmpString, ResourceComm.GetResourceInfo("C_sapmatertabfilter") & ":")
                            If pos > 0 Then
                                TmpString = Mid(TmpString, pos + 11)
                                ColItemERPFilter.Add(Trim(TmpString))
                            Else
                                ' A non-blank line that matches none of the four keys stops
                                ' reading with the format error. The collections keep what was
                                ' added before that line.
                                ErrString = ResourceComm.GetResourceInfo("M_IntegratedFileErr")
                                FileClose(fn)
                                Return (ErrString)
                            End If
                        End If
                    End If
                End If
            End If
        Loop
        FileClose(fn)
        Return ("")
errline:
        FileClose(fn)
        ColERP = Nothing
        ColItemERP = Nothing
        Return (ResourceComm.GetResourceInfo("M_readintconfailcheck"))
    End Function

    Public Function LoadPdm(ByVal packNo As String) As Boolean
    End Function

    '说明：更新zbomtmp及zitemtmp表
    Public Function UpdateERP() As String
        Dim mysqlstring2 As String
        Dim param1() As String
        Dim FltrBomString, FltrItemString As String
        Dim ErrString As String

        ' This runs before On Error, so an empty filter collection or an entry with no comma
        ' throws to the caller instead of returning a message. No transaction has begun yet. For
        ' example, "MTART,FERT" becomes " LTrim(RTrim(MTART))='FERT' ": the column is trimmed, and
        ' the value is quoted exactly as configured.
        param1 = Split(ColBomERPFilter.Item(1).ToString.Trim, ",")
        FltrBomString = " LTrim(RTrim(" & param1(0) & "))='" & param1(1) & "' "

        param1 = Split(ColItemERPFilter.Item(1).ToString.Trim, ",")
        FltrItemString = " LTrim(RTrim(" & param1(0) & "))='" & param1(1) & "' "

        On Error GoTo errline
        ' The first statement removes zbomtmp rows whose parent_child_quantity key no longer
        ' appears in the filtered ERP BOM table. The statements that follow add the missing rows.
        ' Either the whole refresh is committed or the handler rolls it back.
        TransERP = cnnERP.BeginTransaction()
        If GDBtype = "sql" Then
            ' The key is parent_child_qty. On SQL Server the quantity is converted through float
            ' to 16-digit scientific text, so its decimals are kept, as the Oracle branch's
            ' to_char keeps them.
            mysqlstring2 = "delete from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " &
                " where superno +'_'+ subno +'_'+ convert(varchar, cast(qty as float), 2) not in  " &
                "(select " & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "+'_'+" &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "+'_'+convert(varchar, cast(" &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & " as float), 2) from " &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                        " where (" & FltrBomString & "))"
        Else
            ' The Oracle branch prefixes the source table with the configured schema. The SQL
            ' Server branch uses the bare table name.
            mysqlstring2 = "delete from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " &
                " where superno||'_'|| subno||'_'|| to_char(qty) not in  " &
                "(select " & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "||'_'||" &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "||'_'|| to_char(" &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ") from " &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                        " where (" & FltrBomString & "))"
        End If

        ' The delete runs before the insert, so the insert's NOT IN only sees rows that are still
        ' valid. Kept rows keep their earlier timestamp.
        AccessDatabase.ExecuteNonQuery(mysqlstring2)

        If GDBtype = "sql" Then
            ' Filtered ERP rows whose key is not yet staged are inserted with the current time.
            ' DISTINCT collapses identical source rows. The insert has no column list, so
            ' zbomtmp's columns must be in the order parent, child, quantity, timestamp. For
            ' example, if ERP holds P1/C1/3 and the stage holds only P1/C1/2, the delete removed
            ' P1/C1/2 and this step adds P1/C1/3.
            mysqlstring2 = "insert into " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " &
                    "SELECT distinct  " & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim &
                        "," & ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim &
                        "," & ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", getdate() FROM " &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                        " WHERE ((" & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim &
                        "+'_'+" & ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim &
                        "+'_'+STR(" & ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim &
                        ")) NOT IN (SELECT superno +'_'+ subno +'_'+ str(qty) FROM " &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and (" & FltrBomString & ")"
        Else
            ' The Oracle version stamps rows with sysdate and reads from the schema-qualified
            ' table.
            mysqlstring2 = "insert into " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " &
                    "SELECT distinct  " & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim &
                        "," & ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim &
                        "," & ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", sysdate " &
                        " FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                        " WHERE ((" & ColERP.Item(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim &
                        "||'_'||" & ColERP.Item(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim &
                        "||'_'||to_char(" & ColERP.Item(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim &
                        ")) NOT IN (SELECT superno ||'_'|| subno ||'_'|| to_char(qty) FROM " &
                        ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and (" & FltrBomString & ")"
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring2)

        If GDBtype = "sql" Then
            ' Part ids from the filtered ERP item table that are missing from zitemtmp.matnr are
            ' added with a timestamp. The positional insert assumes zitemtmp's columns are the id
            ' and then the date.
            mysqlstring2 = "insert into " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp " &
                    "SELECT distinct " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                    ",getdate() FROM " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                    " WHERE " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                    " NOT IN (SELECT matnr FROM " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp) and (" & FltrItemString & ")"
        Else
            mysqlstring2 = "insert into " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp " &
                    "SELECT distinct " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                    " , sysdate FROM " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." &
                    ColItemERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                    " WHERE " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                    " NOT IN (SELECT matnr FROM " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp) and (" & FltrItemString & ")"
        End If
        AccessDatabase.ExecuteNonQuery(mysqlstring2)

        '把R3系统中无bom结构的产品物料，剔除掉
        If GDBtype = "sql" Then
            ' This removes staged ids that are no longer in the filtered item table. After the
            ' insert and this delete, zitemtmp holds exactly the filtered ids.
            mysqlstring2 = "delete from " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp " &
                " where matnr not in  " &
                 "(select " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                " from " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." &
                           ColItemERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                " where(" & FltrItemString & "))"
        Else
            mysqlstring2 = "delete from " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp " &
                " where matnr not in  " &
                 "(select " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim &
                " from " & ColItemERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." &
                           ColItemERP.Item(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim &
                " where (" & FltrItemString & "))"
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring2)

        ' An empty string tells the caller the refresh succeeded.
        TransERP.Commit()
        Return ""
errline:
        ' The message ends with the last statement text that was built, which is the statement
        ' that was running when the error occurred. The transaction is then undone.
        ErrString = ResourceComm.GetResourceInfo("M_upderpbomtmperr") & Err.Description & vbCrLf & mysqlstring2
        TransERP.Rollback()
        Return (ErrString)
    End Function

    '对比相关erp和pdm数据库，生成zitemtmp1和zbomtmp1,必须保证bom和零部件的exec都执行了(zitemtmp和zbomtmp要有相应数据),zbomtmp1写入的是同一产品显示ID下的BOM
    Function CompareERP() As String
        Dim mysqlstring As String

        On Error GoTo errline
        ' The item and BOM status changes below run in one transaction and are committed or rolled
        ' back together.
        TransERP = cnnERP.BeginTransaction()
        ' Rows whose trimmed PartID is missing from the trimmed zitemtmp.matnr list are marked
        ' itemadd. Other rows keep their status.
        mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim &
                 ".zitemtmp1 set status='itemadd' " &
                 " WHERE (ltrim(rtrim(PartID)) NOT IN (SELECT ltrim(rtrim(matnr)) FROM " &
                 ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp))"

        AccessDatabase.ExecuteNonQuery(mysqlstring)
        '再次设置bom关联关系表数据，同一产品层次的零部件，的状态设置正确
        If GDBtype = "sql" Then
            ' Pairs in zbomtmp that are missing from zbomtmp1 are copied in as bomdel. They are
            ' matched on trimmed parent_child only, ignoring quantity. The SQL Server branch takes
            ' only parents listed in zitemtmp, and the Oracle branch takes only parents not in
            ' zitemsup. SQL Server statements use unqualified table names, so they rely on the
            ' connection's default schema.
            mysqlstring = "insert into zbomtmp1 (superid,subid,qty,status) " _
            & "SELECT superno,subno,qty,'bomdel' FROM zbomtmp  WHERE ( ltrim(rtrim(superno))+'_'+ltrim(rtrim(subno)) Not IN " _
            & "(SELECT ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) FROM zbomtmp1)) and  " _
            & "(superno in (select distinct PartID from zitemtmp)) "
        Else
            mysqlstring = "insert into " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 " _
            & "(superid,subid,qty,status) SELECT superno,subno,qty,'bomdel' FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " _
             & " WHERE (ltrim(rtrim(superno))||'_'||ltrim(rtrim(subno)) Not IN (SELECT ltrim(rtrim(superid))||'_'||ltrim(rtrim(subid)) FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1)) " _
             & "and  (ltrim(rtrim(superno)) not in (select distinct ltrim(rtrim(superid)) from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemsup)) "
        End If
        AccessDatabase.ExecuteNonQuery(mysqlstring)

        If GDBtype = "sql" Then
            ' This is the second pass, for parents listed in zitemsup. A pair copied by the first
            ' pass is already in zbomtmp1, so the NOT IN stops it from being copied again.
            mysqlstring = "insert into zbomtmp1 (superid,subid,qty,status) " _
            & "SELECT superno,subno,qty,'bomdel' FROM zbomtmp  WHERE ( ltrim(rtrim(superno))+'_'+ltrim(rtrim(subno)) NOT IN " _
            & "(SELECT ltrim(rtrim(superid)) +'_'+ ltrim(rtrim(subid)) FROM zbomtmp1)) and  " _
            & "(superno in (select distinct superid from zitemsup)) "
        Else
            mysqlstring = "insert into " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 " _
            & "(superid,subid,qty,status) SELECT superno,subno,qty,'bomdel' FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp " _
            & " WHERE (ltrim(rtrim(superno))||'_'||ltrim(rtrim(subno)) NOT IN (SELECT ltrim(rtrim(superid))||'_'||ltrim(rtrim(subid)) FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1)) " _
             & "and  (ltrim(rtrim(superno)) in (select distinct ltrim(rtrim(superid)) from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemsup)) "
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '再设置bom关联关系表新增项状态
        If GDBtype = "sql" Then
            ' A row is marked bomnew when its pair is not in zbomtmp and its parent appears
            ' nowhere in zbomtmp, meaning the whole parent is new. Rows just copied as bomdel
            ' never match, because their pair came from zbomtmp.
            mysqlstring = "update zbomtmp1 set status='bomnew'  WHERE ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) NOT IN " _
            & "(SELECT ltrim(rtrim(superno)) +'_'+ltrim(rtrim(subno)) FROM zbomtmp)) and " _
            & "(ltrim(rtrim(superid)) not in (select distinct ltrim(rtrim(superno)) from zbomtmp) ) "
        Else
            mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 " _
            & "set status='bomnew'  WHERE (ltrim(rtrim(superid))||'_'||ltrim(rtrim(subid)) NOT IN (SELECT ltrim(rtrim(superno))||'_'||ltrim(rtrim(subno)) FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and " _
            & "(ltrim(rtrim(superid)) not in (select distinct ltrim(rtrim(superno)) from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp) ) "
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '如果bom明细中的父件是新增的物料，那么子件也要加上
        If GDBtype = "sql" Then
            ' A row is marked bomadd when its pair is missing but its parent already exists in
            ' zbomtmp. For example, if zbomtmp holds P1/C1, then P1/C2 in zbomtmp1 becomes bomadd,
            ' while P9/C5 with no P9 parent was already marked bomnew.
            mysqlstring = "update zbomtmp1 set status='bomadd'  WHERE ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) NOT IN " _
           & "(SELECT ltrim(rtrim(superno)) +'_'+ ltrim(rtrim(subno)) FROM zbomtmp)) and " _
           & "(superid in (select distinct superno from zbomtmp))"
        Else
            mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 a" _
            & " set a.status='bomadd' where exists (select 1 from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp b" _
            & " where a.superid=b.superno and a.subno<>b.superno)"
            mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 " _
            & "set status='bomadd'  WHERE (ltrim(rtrim(superid))||'_'||ltrim(rtrim(subid)) NOT IN (SELECT ltrim(rtrim(superno))||'_'||ltrim(rtrim(subno)) FROM " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and " _
            & "(ltrim(rtrim(superid)) in (select distinct ltrim(rtrim(superno)) from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp ) )"
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '更新bom关联关系表中的修改项状态
        If GDBtype = "sql" Then
            ' A row is marked bommod when its pair exists in zbomtmp but the pair with its
            ' quantity does not. Casting through float makes 2 and 2.000 compare equal. For
            ' example, zbomtmp P1/C1/2 against zbomtmp1 P1/C1/3 gives bommod.
            mysqlstring = "update zbomtmp1 set status='bommod'  WHERE " _
           & "( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) IN (SELECT ltrim(rtrim(superno)) +'_'+ltrim(rtrim(subno)) FROM zbomtmp)) and " _
           & " ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid))+'_'+convert(varchar, cast(qty as float), 2) " _
           & "not in (select ltrim(rtrim(superno))+'_'+ltrim(rtrim(subno))+'_'+convert(varchar, cast(qty as float), 2) from zbomtmp)) "
        Else
            ' The Oracle version looks for a zbomtmp row with the same trimmed ids whose trimmed
            ' quantity text differs.
            mysqlstring = "update  " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp1 a " _
            & " set a.status = 'bommod' " _
            & " where exists (select 1 from " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp b" _
            & " where trim(a.superid) = trim(b.superno)" _
            & " and trim(a.subid) = trim(b.subno)" _
            & " and trim(a.qty)<>trim(b.qty))"
        End If

        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '修改zitemtmp1中物料描述的内容，将回车符去掉
        mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim &
            ".zitemtmp1 set Wuliaomiaoshu=replace( Wuliaomiaoshu," & If(GDBtype = "sql", "char(13)+char(10)", "chr(13)||chr(10)") & ",'')"
        ' Only the carriage-return plus line-feed pair is removed. A lone CR or LF stays in the
        ' text.
        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '修改zitemtmp1中的PC
        If GDBtype = "sql" Then
            ' Empty or NULL units become 'PC'. On Oracle an empty string is stored as NULL, which
            ' the "is null" test catches.
            mysqlstring = "update zitemtmp1 set jibendanwei='PC' where isnull(jibendanwei,'')=''"
        Else
            mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim &
                ".zitemtmp1 set jibendanwei='PC' where jibendanwei='' or jibendanwei is null"
        End If
        AccessDatabase.ExecuteNonQuery(mysqlstring)

        '修改zbomtmp1中的PC
        If GDBtype = "sql" Then
            mysqlstring = "update zbomtmp1 set jibendanwei='PC' where isnull(jibendanwei,'')=''"
        Else
            mysqlstring = "update " & ColERP.Item(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim &
            ".zbomtmp1 set jibendanwei='PC' where jibendanwei='' or jibendanwei is null"
        End If
        AccessDatabase.ExecuteNonQuery(mysqlstring)

        TransERP.Commit()
        ' The function ends with its return value still Nothing. VB's = "" comparison treats that
        ' as equal to an empty string.
        Exit Function
errline:
        ' Unlike UpdateERP, this message does not include the statement text. The transaction is
        ' rolled back.
        CompareERP = ResourceComm.GetResourceInfo("M_comparedifferr") & Err.Description
        TransERP.Rollback()
    End Function

    ' 根据定义的转换规则 转换零件的类型
    Public Function ChangePartType(ByVal PartType As String) As String

        Dim PartTypeNo As String

        ' The input is lowercased and compared with the resource texts. Product and made-product
        ' types give FERT and materials give ROH. Any other value, unknown ones included, gives
        ' HALB, so the method always returns a code.
        Select Case LCase(PartType)
            Case ResourceComm.GetResourceInfo("M_product"), ResourceComm.GetResourceInfo("C_madeproduct") '产品
                PartTypeNo = "FERT"
            Case ResourceComm.GetResourceInfo("C_materials") '原材料
                PartTypeNo = "ROH"
            Case Else
                PartTypeNo = "HALB"
        End Select

        Return PartTypeNo
    End Function

End Class
