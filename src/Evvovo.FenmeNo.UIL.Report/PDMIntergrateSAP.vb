' Copies bill-of-materials links and part numbers between the PDM database and an ERP database
' through staging tables, then marks how the PDM report differs from the ERP data. InitPDM and
' InitERP open the two shared connections; the ERP connection is built from a settings file
' fetched through FileLoadFromDB. InitErpCol parses a second settings file into collections that
' map field keys to ERP table and column names and that hold filter clauses. ComparedPDM fills
' bomtmp1, itemtmp1 and itemsup from the current user's BOM report, getERPDiff, getERPDiff1 and
' OutputToSAP1 fill bomtmp and itemtmp from ERP, and getPDMDiff then sets a status on the PDM rows
' by comparing the two sides. Every method works on the same static connections, transactions,
' reader and SQL text, so calls must not overlap, and InitErpCol must have run before getERPDiff
' or getERPDiff1 index its collections.
Imports Evvovo.FenmeNo.BRL
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.BRL.FileService
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.Common.Function.Debug
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.BRL.Postil
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.UIL.View
Imports System.Data.Common
Imports System.IO
Imports System.Windows.Forms.Cursors
Imports System.IO.StreamReader
Imports System.IO.StreamWriter
Imports System.IO.FileInfo
''' <summary>
''' Holds only static members, so its state lasts as long as the application, and each method
''' overwrites the shared fields instead of passing values along.
''' </summary>
Public Class PDMIntergrateSAP
    ''' <summary>
    ''' Maps upper-cased field keys from the BOM line of pdm_erp_integrate.ini to ERP instance,
    ''' table and column names; every InitErpCol call rebuilds it, and it becomes Nothing when
    ''' parsing throws.
    ''' </summary>
    Public Shared ColERP As Collection
    ''' <summary>
    ''' Same kind of mapping for the material line; ComparedPDM reads seven column keys from it, and
    ''' getERPDiff reads the part column, instance and table.
    ''' </summary>
    Public Shared ColItemERP As Collection
    ''' <summary>
    ''' Filter clauses in "column,value" form, added in file order without keys; getERPDiff and
    ''' getERPDiff1 read only the first entry.
    ''' </summary>
    Public Shared ColItemERPFilter As Collection
    ''' <summary>
    ''' BOM-side filter clauses in the same form; only the first entry is used.
    ''' </summary>
    Public Shared ColBomERPFilter As Collection
    ''' <summary>
    ''' Opened by InitPDM or lazily by ComparedPDM; the other methods assume it is already open.
    ''' </summary>
    Public Shared cnnPDM As DbConnection
    ''' <summary>
    ''' Opened by InitERP; the text of its connection string decides DBType in the ERP methods.
    ''' </summary>
    Public Shared cnnERP As DbConnection
    ''' <summary>
    ''' Reused by every query loop; each loop closes it before the next query assigns a new reader.
    ''' </summary>
    Public Shared DReader As BaseDataReader
    ''' <summary>
    ''' Begun at the start of each ERP sync method and ended by that method's commit or its catch
    ''' block.
    ''' </summary>
    Public Shared TransERP As DbTransaction
    Public Shared TransPDM As DbTransaction
    ''' <summary>
    ''' Holds the statement being built; getERPDiff and getERPDiff1 append its last value to their
    ''' error text, which shows which statement failed.
    ''' </summary>
    Private Shared StrSQL As String
    ''' <summary>
    ''' "ora" when the checked connection string contains oraoledb, otherwise "sql"; it picks the
    ''' SQL dialect branch in each method.
    ''' </summary>
    Private Shared DBType As String
    ''' <summary>
    ''' Return text of InitErpCol; an empty string means the field map loaded.
    ''' </summary>
    Private Shared Result As String

    ''' <summary>
    ''' Replaces cnnPDM with a newly created connection on every call and returns an empty string
    ''' when it opened, otherwise the M_pdmconndbfail text. Errors thrown by Open are not caught
    ''' here and reach the caller.
    ''' </summary>
    Public Shared Function InitPDM() As String
        cnnPDM = AccessDatabase.CreateConnection()
        cnnPDM.Open()
        If cnnPDM.State = ConnectionState.Closed Then
            Return ResourceComm.GetResourceInfo("M_pdmconndbfail")
        Else
            Return ""
        End If
    End Function
    ''' <summary>
    ''' Fetches the ERP settings file, reads the data source, user and password from it, and opens
    ''' cnnERP through the OraOLEDB provider. Returns an empty string on success, or a resource
    ''' message for the step that failed.
    ''' </summary>
    Public Shared Function InitERP() As String
        Dim strErpConnString As String = ""
        Dim strUser As String = ""
        Dim strPassword As String = ""
        Dim strDBSource As String = ""
        ' The download must succeed and leave erp_db.ini in the application folder; the literal
        ' arguments are passed on as they stand.
        If Not FileLoadFromDB.File_DownLoadFromDB("erp", My.Application.Info.DirectoryPath, "5432", "1") Then
            Return ResourceComm.GetResourceInfo("M_readerointconferr")
        End If
        Dim fnum As Short
        Dim fileinput As String
        fnum = FreeFile()
        fileinput = My.Application.Info.DirectoryPath & "\erp_db.ini"
        If Not File.Exists(fileinput) Then
            Return ResourceComm.GetResourceInfo("M_readerointconferr")
        End If
        Dim n As Short
        Dim StrTmp As String
        Try
            FileOpen(fnum, fileinput, OpenMode.Input)
            Do While Not EOF(fnum)
                StrTmp = LineInput(fnum)
                ' n is the position of "@@", and the value is everything after it, trimmed. For
                ' the line "label@@ db1 ", n is 6, so Mid from 8 gives " db1 " and then "db1". A
                ' line without "@@" gives n = 0, and Mid from 2 keeps everything except the first
                ' character.
                n = InStr(1, StrTmp, "@@", CompareMethod.Binary)
                ' The setting is identified by searching the line for the resource labels
                ' C_servicename, C_username and C_pword, in that order. The first label found
                ' wins, and a line with none of them is ignored. A setting that never appears
                ' leaves its value empty in the connection string.
                If InStr(1, StrTmp, ResourceComm.GetResourceInfo("C_servicename"), CompareMethod.Binary) > 0 Then
                    strDBSource = Mid(StrTmp, n + 2).Trim.ToString()
                ElseIf InStr(1, StrTmp, ResourceComm.GetResourceInfo("C_username"), CompareMethod.Binary) > 0 Then
                    strUser = Mid(StrTmp, n + 2).Trim.ToString()
                ElseIf InStr(1, StrTmp, ResourceComm.GetResourceInfo("C_pword"), CompareMethod.Binary) > 0 Then
                    strPassword = Mid(StrTmp, n + 2).Trim.ToString()
                End If
            Loop
            FileClose(fnum)
            ' The file is deleted after reading, so each call depends on a fresh download.
            System.IO.File.Delete(My.Application.Info.DirectoryPath & "\erp_db.ini")
        Catch exp As FileNotFoundException
            Return ResourceComm.GetResourceInfo("M_readintconfailcheck") & exp.Message
        End Try

        Try
            ' The later methods lowercase this provider text and search it for "oraoledb" to
            ' choose the Oracle SQL branch.
            strErpConnString = "Provider=OraOLEDB.Oracle;Data Source=" & strDBSource & ";User ID=" & strUser & ";Password=" & strPassword & ""
            ' Uses the same connection factory as the PDM side, then replaces the connection
            ' string before opening.
            cnnERP = AccessDatabase.CreateConnection()
            cnnERP.ConnectionString = strErpConnString
            cnnERP.Open()
            Return ""
        Catch exp As DbException
            Return ResourceComm.GetResourceInfo("M_connerpdbfailcheck") & exp.Message
        End Try
    End Function
    ''' <summary>
    ''' Rebuilds the PDM staging tables from the BOM report of the current user and host, and logs
    ''' the run in inputhis; ProductID is written only to that log. It reloads the ERP field map
    ''' first and stops with a message when the map cannot be read.
    ''' </summary>
    Public Shared Sub ComparedPDM(ByVal IsDistinction As Boolean, ByVal ProductID As String)
        Cursor.Current = Cursors.WaitCursor
        Dim strCommand, strwhere1, strwhere2 As String
        strwhere1 = ""
        strwhere2 = ""
        Result = InitErpCol()
        If Result <> "" Then MsgBox(Result, MsgBoxStyle.Information) : Exit Sub
        ' Each mapped column is looked up by its resource key. A key absent from ColItemERP makes
        ' the Collection indexer throw, and these lookups sit outside the Try.
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_materialtype")).ToString.Trim
        ' strwhere2 collects the columns in the same order as the itemtmp1 insert list below. A
        ' key mapped to an empty name drops its column, and the select then no longer matches the
        ' eight-column insert.
        If Len(StrSQL) > 0 Then
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_baseunit")).ToString.Trim
        If Len(StrSQL) > 0 Then
            ' The base-unit column goes into both lists: strwhere1 feeds bomtmp1 and strwhere2
            ' feeds itemtmp1.
            strwhere1 = "partrevision." & StrSQL & ","
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_materialdescri")).ToString.Trim
        If Len(StrSQL) > 0 Then
            ' The description column is the only one read from the report table preport; the
            ' others come from partrevision.
            strwhere2 &= "preport." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_techroute")).ToString.Trim
        If Len(StrSQL) > 0 Then
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_readytime")).ToString.Trim
        If Len(StrSQL) > 0 Then
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_machinetime")).ToString.Trim
        If Len(StrSQL) > 0 Then
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        StrSQL = ColItemERP(ResourceComm.GetResourceInfo("C_artiftime")).ToString.Trim
        If Len(StrSQL) > 0 Then
            strwhere2 &= "partrevision." & StrSQL & ","
        End If
        ' Stops before any SQL runs when no base-unit column was appended. Past this check
        ' strwhere2 also holds that column, so both trims below have a character to cut.
        If Len(strwhere1) < 2 Or Len(strwhere1) < 2 Then MsgBox(ResourceComm.GetResourceInfo("M_sapisfileconterr")) : Exit Sub
        ' Drops the trailing comma, so "partrevision.U," becomes "partrevision.U".
        strwhere1 = Left(strwhere1, Len(strwhere1) - 1)
        strwhere2 = Left(strwhere2, Len(strwhere2) - 1)
        Try
            ' Opens a PDM connection when InitPDM was never called or the connection has been
            ' closed.
            If cnnPDM Is Nothing OrElse cnnPDM.State = ConnectionState.Closed Then
                cnnPDM = AccessDatabase.CreateConnection()
                cnnPDM.Open()
            End If
            TransPDM = cnnPDM.BeginTransaction
            ' Uses the SQL Server catalog to create bomtmp1 only when it is missing, then clears
            ' it so each run holds just this report.
            strCommand = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[bomtmp1]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & vbCrLf & "CREATE TABLE bomtmp1 ([superid] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL ,[subid] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL ,[number] [float] NULL ,[jibendanwei] [varchar] (16) null,[status] [varchar] (16) null) ON [PRIMARY]" & "delete from bomtmp1"
            AccessDatabase.ExecuteNonQuery(strCommand)
            ' Shared FROM and WHERE text: joins report rows to pmaster and to the partrevision row
            ' with the same id and version, limited to rows of this user and host; SqlText doubles
            ' any quotes in those values.
            StrSQL = " from pdm_bom_report preport,pmaster,partrevision where preport.pdm_report_subid=pmaster.id and preport.pdm_report_subid=partrevision.id  and preport.pdm_report_subver=partrevision.version and preport.pdm_report_user='" & SqlText(Define.g_PdmSystem.CurUser) & "' and preport.pdm_report_host='" & SqlText(Define.g_PdmSystem.Host) & "'"
            strCommand = "select distinct preport.pdm_report_superid,pmaster.id,preport.pdm_report_number," & strwhere1 & StrSQL
            ' Adds one bomtmp1 row per distinct parent, child, quantity and base unit; status
            ' stays null until getPDMDiff sets it.
            strCommand = "insert into bomtmp1 (superid,subid,number,jibendanwei) " & strCommand
            AccessDatabase.ExecuteNonQuery(strCommand)
            ' Removes links from a part to itself, so no part appears as its own child.
            AccessDatabase.ExecuteNonQuery("delete from bomtmp1 where superid=subid")
            strCommand = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[itemtmp1]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & vbCrLf & "CREATE TABLE itemtmp1 ([PartID] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL , [wuliaoleixing] [varchar] (32) null ,[jibendanwei] [varchar] (16) null ,[wuliaomiaoshu] [varchar] (64) null ,[gongyiluxian] [varchar] (256) null ,[zhunbeishijian] [varchar] (128) null ,[jiqishijian] [varchar] (128) null ,[rengongshijian] [varchar] (128) null ,[status] [varchar] (16) null) ON [PRIMARY]" & vbCrLf & "delete from itemtmp1"
            AccessDatabase.ExecuteNonQuery(strCommand)
            ' Adds one itemtmp1 row per distinct part and mapped values. Distinct covers the whole
            ' row, so a part whose two revisions differ in any mapped column yields two rows.
            strCommand = "select distinct pmaster.id," & strwhere2 & StrSQL
            strCommand = "insert into itemtmp1 (PartID,wuliaoleixing,jibendanwei,wuliaomiaoshu,gongyiluxian,zhunbeishijian,jiqishijian,rengongshijian) " & strCommand
            AccessDatabase.ExecuteNonQuery(strCommand)

            ' itemsup is rebuilt as the set of distinct parents in bomtmp1, so this must follow
            ' the bomtmp1 fill and the self-link delete.
            strCommand = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[itemsup]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & vbCrLf & "CREATE TABLE itemsup ([superid] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL ) ON [PRIMARY]" & vbCrLf & "delete from itemsup"
            AccessDatabase.ExecuteNonQuery(strCommand)
            strCommand = "insert into itemsup (superid) select distinct superid from bomtmp1"
            AccessDatabase.ExecuteNonQuery(strCommand)

            ' inputhis is created when missing but never cleared, so it keeps one row per run.
            strCommand = "if not exists (select * from dbo.sysobjects where id = object_id(N'[dbo].[inputhis]') and OBJECTPROPERTY(id, N'IsUserTable') = 1)" & vbCrLf & "CREATE TABLE inputhis ([pdmeventid] [int] IDENTITY (1, 1) NOT NULL ,[pdmeventname] [varchar] (255) COLLATE Chinese_PRC_CI_AS NULL ,[pdmPartID] [varchar] (64) COLLATE Chinese_PRC_CI_AS NOT NULL ,[pdmuser] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL ,[pdmhost] [varchar] (64) COLLATE Chinese_PRC_CI_AS NULL ,[pdmtime] [datetime] NULL) ON [PRIMARY]"
            AccessDatabase.ExecuteNonQuery(strCommand)
            ' Logs the run with ProductID, user, host and the server clock from getdate().
            strCommand = "insert into inputhis(pdmeventname,pdmpartid,pdmuser,pdmhost,pdmtime) values ('PDM&SAP集成','" & SqlText(ProductID) & "','" & SqlText(Define.g_PdmSystem.CurUser) & "','" & SqlText(Define.g_PdmSystem.Host) & "',getdate())"
            AccessDatabase.ExecuteNonQuery(strCommand)

            TransPDM.Commit()
        Catch exp As Exception
            TransPDM.Rollback()
            MsgBox(ResourceComm.GetResourceInfo("M_updpdmAerpbomtmperr") & exp.Message, MsgBoxStyle.Information)
            Exit Sub
        End Try
    End Sub
    ''' <summary>
    ''' Parses pdm_erp_integrate.ini into the four shared collections. Returns an empty string, or a
    ''' resource message when the file is missing, contains an unknown line or cannot be parsed.
    ''' </summary>
    Public Shared Function InitErpCol() As String
        Dim filenum As Integer
        Dim fileinput As String
        Dim i As Integer
        filenum = FreeFile()
        fileinput = My.Application.Info.DirectoryPath & "\pdm_erp_integrate.ini"
        If Not File.Exists(fileinput) Then
            Return ResourceComm.GetResourceInfo("M_readsapintconffail")
        End If
        Dim n As Integer
        Dim strArray, strArray1 As String()
        Dim StrTmp As String
        Try
            ' Creates fresh collections on every call, so keys from an earlier load cannot clash
            ' with this one.
            ColERP = New Collection
            ColItemERP = New Collection
            ColBomERPFilter = New Collection
            ColItemERPFilter = New Collection
            FileOpen(filenum, fileinput, OpenMode.Input)
            Do While Not EOF(filenum)
                StrTmp = LineInput(filenum)
                ' Upper-cases and trims each line and skips blank lines. Collection keys compare
                ' without regard to case, so later lookups by resource key still match.
                StrTmp = UCase(StrTmp).Trim.ToString
                If Len(StrTmp) > 0 Then
                    ' Each line is tested against the four labels, each followed by ":", in a
                    ' fixed order. The first label found anywhere in the line decides its kind,
                    ' and GoTo NextLine skips the remaining tests.
                    n = InStr(StrTmp, ResourceComm.GetResourceInfo("C_sapstrutable") & ":")
                    If n > 0 Then
                        ' The list is taken from position n + 7 on and split on ";" into
                        ' "key,name" entries. For "A,COL1;B,COL2", ColERP gets key A with value
                        ' COL1 and key B with value COL2.
                        StrTmp = Mid(StrTmp, n + 7).Trim.ToString
                        strArray = Split(StrTmp, ";")
                        For i = 0 To UBound(strArray)
                            strArray1 = Split(strArray(i), ",")
                            ' An entry without a comma, an empty entry left by a trailing ";", or
                            ' a repeated key throws and lands in the Catch.
                            ColERP.Add(strArray1(1).Trim.ToString, strArray1(0).Trim.ToString)
                        Next
                        GoTo NextLine
                    End If
                    n = InStr(StrTmp, ResourceComm.GetResourceInfo("C_sapmatertable") & ":")
                    If n > 0 Then
                        StrTmp = Mid(StrTmp, n + 7).Trim.ToString
                        strArray = Split(StrTmp, ";")
                        For i = 0 To UBound(strArray)
                            strArray1 = Split(strArray(i), ",")
                            ColItemERP.Add(strArray1(1).Trim.ToString, strArray1(0).Trim.ToString)
                        Next
                        GoTo NextLine
                    End If
                    n = InStr(StrTmp, ResourceComm.GetResourceInfo("C_sapstrutabfiler") & ":")
                    If n > 0 Then
                        ' The filter text is taken from position n + 11 on and appended without a
                        ' key; it is split on its comma later.
                        StrTmp = Mid(StrTmp, n + 11).Trim.ToString
                        ColBomERPFilter.Add(Trim(StrTmp))
                        GoTo NextLine
                    End If
                    n = InStr(StrTmp, ResourceComm.GetResourceInfo("C_sapmatertabfilter") & ":")
                    If n > 0 Then
                        StrTmp = Mid(StrTmp, n + 11).Trim.ToString
                        ColItemERPFilter.Add(StrTmp.Trim.ToString)
                        GoTo NextLine
                    Else
                        InitErpCol = ResourceComm.GetResourceInfo("M_IntegratedFileErr")
                        FileClose(filenum)
                        Exit Function
                    End If
                End If
NextLine:
            Loop
            FileClose(filenum)
            InitErpCol = ""
        Catch exp As Exception
            FileClose(filenum)
            ColERP = Nothing
            ColItemERP = Nothing
            InitErpCol = ResourceComm.GetResourceInfo("M_readintconfailcheck")
        End Try
    End Function
    ''' <summary>
    ''' Reloads bomtmp and itemtmp from the ERP BOM and material tables, each filtered by the first
    ''' configured filter clause. Returns an empty string on success, or the error text followed by
    ''' the failing SQL.
    ''' </summary>
    Public Shared Function getERPDiff1() As String
        Dim TmpArray() As String
        Dim strErpWhere, strErpWhereItem As String

        ' Sets DBType from the lowercased ERP connection string for the methods that run after
        ' this one.
        If InStr(1, LCase(cnnERP.ConnectionString), "oraoledb", CompareMethod.Binary) > 0 Then
            DBType = "ora"
        Else
            DBType = "sql"
        End If
        '需要过滤的产品
        TmpArray = Split(ColBomERPFilter(1).ToString.Trim, ",")
        ' The filter "COL,V1" becomes " COL='V1' ". These lookups run outside the Try, so an empty
        ' filter collection or an entry without a comma throws to the caller.
        strErpWhere = " " & TmpArray(0) & "='" & TmpArray(1) & "' "
        TmpArray = Split(ColItemERPFilter(1).ToString.Trim, ",")
        strErpWhereItem = " " & TmpArray(0) & "='" & TmpArray(1) & "' "
        Try
            'PDM：更新新增BOM关系，'返回：零件（齐套、不齐套、分配库位、其它）
            If cnnERP.State = ConnectionState.Closed Then cnnERP.Open()
            TransERP = cnnERP.BeginTransaction
            TransPDM = cnnPDM.BeginTransaction
            ' bomtmp is emptied first, so afterwards it holds only this load.
            AccessDatabase.ExecuteNonQuery("delete from bomtmp")
            ' Reads distinct parent, child and quantity columns from instance.table, using the
            ' names stored in ColERP.
            StrSQL = "SELECT distinct " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "  FROM " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " where " & strErpWhere & ""
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    ' The quantity is spliced in unquoted, so it must be numeric text; a null
                    ' quantity leaves an empty value and the insert throws.
                    StrSQL = "insert into bomtmp (superno,subno,number,inputdate) values ('" & SqlText(DReader(0).ToString.Trim) & "','" & SqlText(DReader(1).ToString.Trim) & "'," & DReader(2).ToString.Trim & ",getdate())"
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                DReader.Close()
                Exit Function
            End If
            DReader.Close()

            ' itemtmp is emptied and then refilled with each distinct ERP part number that passes
            ' the item filter.
            AccessDatabase.ExecuteNonQuery("delete from itemtmp")
            StrSQL = "SELECT distinct " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE " & strErpWhereItem & ""
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    StrSQL = "insert into itemtmp (matnr,inputdate) values ('" & SqlText(DReader(0).ToString.Trim) & "',getdate())"
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                DReader.Close()
                Exit Function
            End If
            DReader.Close()
            TransERP.Commit()
            TransPDM.Commit()

            getERPDiff1 = ""
            DReader = Nothing
        Catch ex As Exception
            getERPDiff1 = ResourceComm.GetResourceInfo("M_updpdmAerpbomtmperr") & ex.Message & vbCrLf & StrSQL
            TransERP.Rollback()
            TransPDM.Rollback()
            DReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Extends bomtmp from the ERP BOM table in three passes. Each pass reads rows with the reader,
    ''' inserts them one at a time, then runs the same selection as a set insert. Needs cnnPDM open
    ''' and cnnERP set, and reloads the field map, stopping with a message if that fails.
    ''' </summary>
    Public Shared Sub OutputToSAP1()
        If cnnPDM.State = ConnectionState.Closed Then
            MsgBox(ResourceComm.GetResourceInfo("M_pdmconndbfail"), MsgBoxStyle.Information)
            Exit Sub
        End If
        Result = InitErpCol()
        If Result <> "" Then
            MsgBox(Result, MsgBoxStyle.Information)
            Exit Sub
        End If

        ' Chooses the dialect: the Oracle branch uses sysdate() where the SQL branch uses
        ' GETDATE().
        If InStr(1, cnnERP.ConnectionString, "oraoledb", CompareMethod.Binary) > 0 Then
            DBType = "ora"
        Else
            DBType = "sql"
        End If
        Try
            TransPDM = cnnPDM.BeginTransaction
            TransERP = cnnERP.BeginTransaction
            '1. 插入增加的TOP物料的BOM数据 ：
            If DBType = "sql" Then
                ' First pass: ERP links whose parent is not yet a superno in bomtmp, that is,
                ' whole parents missing from the staging table.
                StrSQL = "SELECT DISTINCT " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", GETDATE()  FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE (" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " NOT IN (SELECT superno FROM bomtmp))"
            Else
                StrSQL = "SELECT DISTINCT " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", sysdate()  FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE (" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " NOT IN (SELECT superno FROM bomtmp))"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    If DBType = "sql" Then
                        ' Columns are read back by their mapped names, which works because the
                        ' select lists the bare column names.
                        StrSQL = "insert into bomtmp (superno,subno,number,inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "'," & DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim & ",getdate())"
                    Else
                        StrSQL = "insert into bomtmp (superno,subno,number,inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "'," & DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim & ",sysdate())"
                    End If
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
                ' After the loop, the NOT IN test of the set insert already sees the parents the
                ' loop added.
                If DBType = "sql" Then
                    StrSQL = "insert into bomtmp SELECT DISTINCT " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", GETDATE()  FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE (" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " NOT IN (SELECT superno FROM bomtmp))"
                Else
                    StrSQL = "insert into bomtmp SELECT DISTINCT " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", sysdate()  FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE (" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " NOT IN (SELECT superno FROM bomtmp))"
                End If
                AccessDatabase.ExecuteNonQuery(StrSQL)
            Else
                ' An empty first pass exits without running the later passes.
                DReader.Close()
                Exit Sub
            End If
            DReader.Close()
            '插入增加的二层物料的BOM数据
            If DBType = "sql" Then
                ' Second pass: ERP links of staged parents that are not yet in bomtmp.
                StrSQL = "SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND not exists (select 1 from bomtmp t where t.superno=p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " and t.subno=p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ")"
            Else
                ' Oracle form of the second pass, the same shape with sysdate().
                StrSQL = "SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",sysdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND not exists (select 1 from bomtmp t where t.superno=p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " and t.subno=p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ")"
            End If
            ' When the second pass finds no rows, the third pass never runs.
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    If DBType = "sql" Then
                        StrSQL = "insert into bomtmp (superno,subno,number,inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "'," & DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim & ",getdate())"
                    Else
                        StrSQL = "insert into bomtmp (superno,subno,number,inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "'," & DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim & ",sysdate())"
                    End If
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
                If DBType = "sql" Then
                    StrSQL = "insert into bomtmp SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND not exists (select 1 from bomtmp t where t.superno=p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " and t.subno=p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ")"
                Else
                    StrSQL = "insert into bomtmp SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",sysdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND not exists (select 1 from bomtmp t where t.superno=p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & " and t.subno=p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ")"
                End If
                AccessDatabase.ExecuteNonQuery(StrSQL)
            Else
                DReader.Close()
                Exit Sub
            End If
            DReader.Close()
            '更新修改的二层物料的BOM数据
            If DBType = "sql" Then
                ' Third pass: ERP links whose parent, child and quantity all equal a bomtmp row;
                ' each one is inserted again with a new timestamp.
                StrSQL = "SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP  s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & " = s.subno  and p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "=s.number"
            Else
                StrSQL = "SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP  s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & " = s.subno  and p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "=s.number"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    If DBType = "sql" Then
                        StrSQL = "insert into bomtmp (superno,subno,[number],inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim) & "',getdate())"
                    Else
                        StrSQL = "insert into bomtmp (superno,subno,[number],inputdate) values ('" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim).ToString.Trim) & "','" & SqlText(DReader(ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim).ToString.Trim) & "'," & DReader(ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim).ToString.Trim & ",sysdate())"
                    End If
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
                If DBType = "sql" Then
                    StrSQL = "insert into bomtmp SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP  s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & " = s.subno  and p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "=s.number"
                Else
                    StrSQL = "insert into bomtmp SELECT distinct p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & ",p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ",getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " p ,BOMTMP  s  where p." & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "=s.superno  AND p." & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & " = s.subno  and p." & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "=s.number"
                End If
                AccessDatabase.ExecuteNonQuery(StrSQL)
            Else
                DReader.Close()
                Exit Sub
            End If
            DReader.Close()
            ' The commits are reached only when all three passes returned rows.
            TransERP.Commit()
            TransPDM.Commit()
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("M_updpdmAerpbomtmperr") & ex.Message, MsgBoxStyle.Information)
            TransPDM.Rollback()
            TransERP.Rollback()
        End Try
    End Sub
    ''' <summary>
    ''' Brings bomtmp and itemtmp up to date incrementally, using the snapshot tables zbomtmp and
    ''' zitemtmp, which hold what the previous run saw in ERP. For BOM links, and then for parts, it
    ''' first applies removals and additions to the PDM tables and only afterwards updates the
    ''' snapshot. That order matters because each step finds its rows by comparing the ERP table
    ''' with the snapshot as it was before the step. Returns an empty string, or the error text with
    ''' the last SQL.
    ''' </summary>
    Public Shared Function getERPDiff() As String
        Dim TmpArray() As String
        Dim strErpWhere, strErpWhereItem As String

        If InStr(1, LCase(cnnERP.ConnectionString), "oraoledb", CompareMethod.Binary) > 0 Then
            DBType = "ora"
        Else
            DBType = "sql"
        End If
        '需要过滤的产品
        TmpArray = Split(ColBomERPFilter(1).ToString.Trim, ",")
        ' Builds the filters the same way as getERPDiff1, so "COL,V1" becomes " COL='V1' "; these
        ' lookups also sit outside the Try.
        strErpWhere = " " & TmpArray(0) & "='" & TmpArray(1) & "' "
        TmpArray = Split(ColItemERPFilter(1).ToString.Trim, ",")
        strErpWhereItem = " " & TmpArray(0) & "='" & TmpArray(1) & "' "
        Try
            'PDM：删除ERP中删除的BOM关系
            TransPDM = cnnPDM.BeginTransaction
            TransERP = cnnERP.BeginTransaction
            If DBType = "sql" Then
                ' Rows are matched by a text key of the form parent_child_quantity. On the SQL
                ' branch STR pads the quantity to ten characters and rounds it to a whole number,
                ' so P1, C2, 3 gives "P1_C2_         3", and 2.6 gives the same key as 3. The
                ' Oracle branch uses to_char and gives "P1_C2_3".
                StrSQL = "SELECT superno,subno,number from zbomtmp  where superno +'_'+ subno +'_'+ str(number) not in  (select a.matnr+'_'+ b.idnrk+'_'+ str(b.menge) from " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & ")"
            Else
                ' The Oracle branch reads the snapshot under the configured instance and compares
                ' only with ERP rows that pass the BOM filter; the SQL branch compares with the
                ' whole table.
                StrSQL = "SELECT superno,subno,qty from " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp  where superno ||'_'|| subno ||'_'|| to_char(qty) not in  (select " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "||'_'||" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "||'_'|| to_char(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ") from " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " where (" & strErpWhere & "))"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    ' Each snapshot link that is gone from ERP is deleted from bomtmp by its
                    ' parent, child and quantity.
                    StrSQL = "delete from bomtmp where superno='" & SqlText(DReader("superno").ToString.Trim) & "' and subno='" & SqlText(DReader("subno").ToString.Trim) & "' and number=" & DReader("qty").ToString.Trim
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                DReader.Close()
                ' If no snapshot row is missing from ERP, the later addition and item steps
                ' still run.
            End If
            DReader.Close()

            'ERP：删除ERP中删除的BOM关系
            If DBType = "sql" Then
                ' The vanished links are removed from the snapshot only after bomtmp is updated;
                ' running this first would leave the query above with nothing to find.
                StrSQL = "delete from zbomtmp  where superno +'_'+ subno +'_'+ str(number) not in  (select " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "+'_'+" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "+'_'+str(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ") from " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & ")"
            Else
                StrSQL = "delete from " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp  where superno ||'_'|| subno ||'_'|| to_char(qty) not in  (select " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "||'_'||" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "||'_'|| to_char(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ") from " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " where (" & strErpWhere & "))"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)

            'PDM：更新新增BOM关系，'返回：零件（齐套、不齐套、分配库位、其它）
            If DBType = "sql" Then
                ' ERP links whose key is not in the snapshot are new since the last run and are
                ' added to bomtmp.
                StrSQL = "SELECT distinct " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & " FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE ((" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "+'_'+" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "+'_'+STR(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ")) NOT IN (SELECT superno +'_'+ subno +'_'+ STR(number) FROM zbomtmp))"
            Else
                StrSQL = "SELECT distinct " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & "  FROM " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE ((" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "||'_'||" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "||'_'||to_char(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ")) NOT IN (SELECT superno ||'_'|| subno ||'_'|| to_char(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ") FROM " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and (" & strErpWhere & ")"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    StrSQL = "insert into bomtmp (superno,subno,[number],inputdate) values ('" & SqlText(DReader(0).ToString.Trim) & "','" & SqlText(DReader(1).ToString.Trim) & "'," & DReader(2).ToString.Trim & ",getdate())"
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                ' An empty result here does not return; the snapshot insert still runs.
                DReader.Close()

            End If
            DReader.Close()

            If DBType = "sql" Then
                ' The same new links are then copied into the snapshot, so the next run treats
                ' them as known.
                StrSQL = "insert into bomtmp SELECT distinct  " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", getdate() FROM " & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE ((" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "+'_'+" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "+'_'+STR(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ")) NOT IN (SELECT superno +'_'+ subno +'_'+ str(number) FROM zbomtmp))"
            Else
                StrSQL = "insert into " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp SELECT distinct  " & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "," & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ", sysdate  FROM " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE ((" & ColERP(ResourceComm.GetResourceInfo("C_parentpartID")).ToString.Trim & "||'_'||" & ColERP(ResourceComm.GetResourceInfo("C_childpartID")).ToString.Trim & "||'_'||to_char(" & ColERP(ResourceComm.GetResourceInfo("C_quantity")).ToString.Trim & ")) NOT IN (SELECT superno ||'_'|| subno ||'_'|| to_char(qty) FROM " & ColERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zbomtmp)) and (" & strErpWhere & ")"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            'PDM：通过Erp的BOM临时表 更新Erp物料关系 ,返回不存在的Erp关系的子物料 matnr
            If DBType = "sql" Then
                ' Same pattern for parts: ERP part numbers absent from zitemtmp are new and go
                ' into itemtmp.
                StrSQL = "SELECT distinct " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " NOT IN (SELECT matnr FROM zitemtmp)"
            Else
                StrSQL = "SELECT distinct " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " NOT IN (SELECT matnr FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp) and (" & strErpWhereItem & ")"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    StrSQL = "insert into itemtmp (matnr,inputdate) values ('" & SqlText(DReader(0).ToString.Trim) & "',getdate())"
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                ' No new parts does not return here; the item deletions still run.
                DReader.Close()
            End If
            DReader.Close()
            'ERP：插入增加的物料代码
            If DBType = "sql" Then
                StrSQL = "insert into itemtmp(matnr) SELECT distinct " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " NOT IN (SELECT matnr FROM zitemtmp)"
            Else
                ' The Oracle branch records the new parts in instance.zitemtmp, stamped with
                ' sysdate.
                StrSQL = "insert into " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp SELECT distinct " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " , sysdate FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " WHERE " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " NOT IN (SELECT matnr FROM " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp) and (" & strErpWhereItem & ")"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            'PDM：删除ERP中删除的物料代码
            If DBType = "sql" Then
                ' Part numbers that are in the snapshot but gone from ERP are removed from itemtmp
                ' one at a time.
                StrSQL = "SELECT matnr from zitemtmp  where matnr not in  (select " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " from " & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & ")"
            Else
                StrSQL = "SELECT matnr from " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp  where matnr not in  (select " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " from " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " where (" & strErpWhereItem & "))"
            End If
            DReader = New BaseDataReader(StrSQL)
            If DReader.Read() Then
                Do
                    StrSQL = "delete from itemtmp where matnr='" & SqlText(DReader("matnr").ToString.Trim) & "'"
                    AccessDatabase.ExecuteNonQuery(StrSQL)
                Loop While DReader.Read()
            Else
                DReader.Close()
            End If
            DReader.Close()
            If DBType = "sql" Then
                ' Those part numbers are then removed from the snapshot, as the last change of the
                ' run.
                StrSQL = "delete from zitemtmp  where matnr not in  (select " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim.ToString.Trim & " from " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & ")"
            Else
                StrSQL = "delete from " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & ".zitemtmp  where matnr not in  (select " & ColItemERP(ResourceComm.GetResourceInfo("C_partid")).ToString.Trim & " from " & ColItemERP(ResourceComm.GetResourceInfo("C_instancename")).ToString.Trim & "." & ColItemERP(ResourceComm.GetResourceInfo("C_tablename")).ToString.Trim & " where (" & strErpWhereItem & "))"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)

            ' Commits the PDM transaction first, then the ERP one.
            TransPDM.Commit()
            TransERP.Commit()
            getERPDiff = ""
            DReader = Nothing
        Catch ex As Exception
            getERPDiff = ResourceComm.GetResourceInfo("M_updpdmAerpbomtmperr") & ex.Message & vbCrLf & StrSQL
            TransPDM.Rollback()
            TransERP.Rollback()
            DReader = Nothing
        End Try
    End Function
    ''' <summary>
    ''' Marks each bomtmp1 and itemtmp1 row from the PDM report with how it differs from the ERP
    ''' copy in bomtmp and itemtmp, adds ERP-only links as extra rows, and fills in defaults.
    ''' Returns an empty string, or the error text. Expects ComparedPDM and one of the ERP loaders
    ''' to have filled the tables first.
    ''' </summary>
    Public Shared Function getPDMDiff() As String
        ' Here DBType comes from the PDM connection string, not the ERP one.
        If InStr(1, LCase(cnnPDM.ConnectionString), "oraoledb", CompareMethod.Binary) > 0 Then
            DBType = "ora"
        Else
            DBType = "sql"
        End If
        Try
            'PDM：标识删除的BOM关系  
            TransPDM = cnnPDM.BeginTransaction
            If DBType = "sql" Then
                ' bomadd means the parent already exists in bomtmp but this parent_child pair does
                ' not. The SQL branch trims both sides, so superid "P1 " with subid "C2" still
                ' matches "P1_C2"; the Oracle branch compares the values untrimmed.
                StrSQL = "update bomtmp1 set status='bomadd'  WHERE ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) NOT IN (SELECT ltrim(rtrim(superno)) +'_'+ ltrim(rtrim(subno)) FROM bomtmp)) and (superid in (select distinct superno from bomtmp))"
            Else
                StrSQL = "update bomtmp1 set status='bomadd'  WHERE (superid||'_'||subid NOT IN (SELECT superno||'_'|| subno FROM bomtmp)) and (superid in (select distinct superno from bomtmp ) )"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            If DBType = "sql" Then
                ' bomnew means the parent is absent from bomtmp altogether. If bomtmp holds P1-C1
                ' and bomtmp1 holds P1-C1, P1-C2 and P2-C3, then P1-C2 becomes bomadd, P2-C3
                ' becomes bomnew, and P1-C1 keeps a null status unless its quantity differs.
                StrSQL = "update bomtmp1 set status='bomnew'  WHERE ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) NOT IN (SELECT ltrim(rtrim(superno)) +'_'+ltrim(rtrim(subno)) FROM bomtmp)) and (superid not in (select distinct superno from bomtmp) ) "
            Else
                StrSQL = "update bomtmp1 set status='bomnew'  WHERE (superid||'_'||subid NOT IN (SELECT superno||'_'||subno FROM bomtmp)) and (superid not in (select distinct superno from bomtmp) ) "
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            If DBType = "sql" Then
                ' bomdel rows are links in bomtmp that are missing from bomtmp1, limited to
                ' parents that are parts of the PDM report, and they are added to bomtmp1. This
                ' runs after the two updates, so the new rows are not relabelled.
                StrSQL = "insert into bomtmp1 (superid,subid,[number],status) SELECT superno,subno,number,'bomdel' FROM bomtmp  WHERE ( ltrim(rtrim(superno))+'_'+ltrim(rtrim(subno)) NOT IN (SELECT ltrim(rtrim(superid)) +'_'+ ltrim(rtrim(subid)) FROM bomtmp1)) and  (superno in (select distinct PartID from itemtmp1)) "
            Else
                StrSQL = "insert into bomtmp1 (superid,subid,[number],status) SELECT superno,subno,number,'bomdel' FROM bomtmp  WHERE (superno||'_'||subno NOT IN (SELECT superid ||'_'|| subid FROM bomtmp1)) and  (superno in (select distinct PartID from itemtmp1)) "
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            'PDM：更新修改的BOM关系，'数量修改
            If DBType = "sql" Then
                ' Disjoint from bomadd/bomnew, which need the link absent from bomtmp. The
                ' bomdel rows come from bomtmp with its own quantity, so they never match
                ' here. Quantities are compared through float, so their decimals count.
                StrSQL = "update bomtmp1 set status='bommod'  WHERE ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid)) IN (SELECT ltrim(rtrim(superno)) +'_'+ltrim(rtrim(subno)) FROM bomtmp)) and  ( ltrim(rtrim(superid))+'_'+ltrim(rtrim(subid))+'_'+convert(varchar, cast(number as float), 2) not in (select ltrim(rtrim(superno))+'_'+ltrim(rtrim(subno))+'_'+convert(varchar, cast(number as float), 2) from bomtmp)) "
            Else
                StrSQL = "update bomtmp1 set status='bommod'  WHERE (superid||'_'||subid IN (SELECT superno||'_'|| subno FROM bomtmp)) and  (superid||'_'||subid||'_'||to_char(number) not in (select superno||'_'||subno||'_'||to_char(number) from bomtmp))"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            'PDM：T，标识删除的物料
            StrSQL = "update itemtmp1 set status='itemadd'  WHERE (PartID NOT IN (SELECT matnr FROM itemtmp))"
            AccessDatabase.ExecuteNonQuery(StrSQL)
            ' Removes carriage return and line feed pairs from the description column, so each
            ' value stays on one line.
            StrSQL = "update itemtmp1 set Wuliaomiaoshu=replace( Wuliaomiaoshu,char(13)+char(10),'')"
            AccessDatabase.ExecuteNonQuery(StrSQL)
            If DBType = "sql" Then
                ' Empty or null base units in itemtmp1 default to 'PC'; the two branches differ
                ' only in how they test for null.
                StrSQL = "update itemtmp1 set jibendanwei='PC' where isnull(jibendanwei,'')=''"
            Else
                StrSQL = "update itemtmp1 set jibendanwei='PC' where jibendanwei='' or jibendanwei is null"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            If DBType = "sql" Then
                ' Applies the same default to bomtmp1.
                StrSQL = "update bomtmp1 set jibendanwei='PC' where isnull(jibendanwei,'')=''"
            Else
                StrSQL = "update bomtmp1 set jibendanwei='PC' where jibendanwei='' or jibendanwei is null"
            End If
            AccessDatabase.ExecuteNonQuery(StrSQL)
            TransPDM.Commit()
            getPDMDiff = ""
        Catch ex As Exception
            ' On failure every status change is rolled back.
            getPDMDiff = ResourceComm.GetResourceInfo("M_updpdmAerpbomtmperr") & ex.Message
            TransPDM.Rollback()
        End Try

    End Function
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a '...' SQL literal: A'B becomes A''B.
    ''' No other character is changed, and numeric values spliced in without quotes do not pass
    ''' through this function.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Microsoft.VisualBasic.Strings.Replace(value, "'", "''")
    End Function
End Class
