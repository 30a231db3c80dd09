' Creates, renames and deletes document types, product main types and product categories, and
' adds, changes, reorders and deletes class properties. Each change touches both the metadata rows
' (classes, classprops, manageobj, classsecuritylevels) and the physical tables and columns that
' hold each type's data. Every routine builds SQL and runs it through AccessDatabase. Multi-step
' changes are grouped either in a global transaction (commit or rollback with g_transaction) or in
' a trans-task batch, whose ExecuteTransTasks result string is empty on success. Most public
' functions return an empty string on success and a localized ResourceComm message otherwise,
' while the Sub routines pass exceptions to their caller. Part subclass names come from row 0 of
' Define.g_PartTypeProcess.ColPartType, folder subclasses are the classes named 'ProductFolder__'
' plus a foldertype id, and property changes on PartRevision and ProductFolder are repeated on
' these subclasses.
Imports Evvovo.FenmeNo.Common
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare.PDMGlobal
Imports Evvovo.FenmeNo.BRL.GlobalDefine.Define
Imports Evvovo.FenmeNo.BRL.GlobalDefine


Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data


Public Class ConfigCommFunc


    ''' <summary>
    ''' Stored as propDB in the classes rows inserted by CreateDocType and CreatePrdCat; part
    ''' subclasses registered by CreatePartClassSystemAttribute use a different literal.
    ''' </summary>
    Private Shared conClassDB As String = "PDM2008"

    ''' <summary>
    ''' Renames a document type and carries the new name into every table that stores the type by
    ''' name or id, all inside one global transaction so that a failure rolls back every rename.
    ''' Returns an empty string on success, the duplicate-name message when another type already
    ''' uses newName, or an error prefix followed by the exception text. oldName must be the current
    ''' name, because most of the cascading updates select rows by it. counterId and createSoft
    ''' overwrite the stored values even when left at their empty defaults.
    ''' </summary>
    Public Shared Function UpdateDocType(ByVal classId As String, ByVal newName As String, ByVal oldName As String, Optional ByVal counterId As String = "", Optional ByVal createSoft As String = "") As String
        Dim strResult As String
        Dim cmd As System.Data.Common.DbCommand
        Try
            Dim sSql As String


            ' Case-insensitive duplicate check that excludes the type's own oid. Renaming
            ' 'Drawing' to 'DRAWING' on the same type therefore passes, while taking another
            ' type's name fails. The check runs before the transaction starts, so an early return
            ' leaves nothing to roll back.
            sSql = "select * from pdmdoctype where  upper(name) =@name" & _
                                                    " and upper(oid)<>@oid"
            cmd = AccessDatabase.GetSqlStringCommand(sSql)
            AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(UCase(newName)))
            AccessDatabase.AddInParameter(cmd, "@oid", DbType.String, CObj(UCase(classId)))
            If AccessDatabase.ExecuteDataSet(cmd).Tables(0).Rows.Count > 0 Then

                strResult = ResourceComm.GetResourceInfo("M_TTypeNameHadExistInputOtheNameThenSave")
                Return strResult
            End If
            AccessDatabase.StartGlobalTransaction()

            ' Each following command runs on AccessDatabase.g_transaction; a command run outside
            ' it would not be undone by the rollback in the Catch block.
            cmd = AccessDatabase.GetSqlStringCommand("update classes set name=@name where upper(id)=@id")
            AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@id", DbType.String, CObj(UCase(classId)))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            ' counterId and createSoft are written together with the name, so calling with the
            ' defaults clears any values stored earlier.
            cmd = AccessDatabase.GetSqlStringCommand("update pdmdoctype set name=@name,counterID=@counterID,createsoft=@createsoft where upper(oid)=@oid")
            AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@counterID", DbType.String, CObj(counterId))
            AccessDatabase.AddInParameter(cmd, "@createsoft", DbType.String, CObj(createSoft))
            AccessDatabase.AddInParameter(cmd, "@oid", DbType.String, CObj(UCase(classId)))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            ' These two updates compare upper(...) with the upper-cased oldName, so stored values
            ' in any case match. The relationship, private folder, broadcast, part-to-doc and
            ' photo folder updates below compare oldName exactly as given.
            cmd = AccessDatabase.GetSqlStringCommand("update pdmworkspace set type=@newname where upper(type)=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(UCase(oldName)))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            cmd = AccessDatabase.GetSqlStringCommand("update pdmdocmaster set doctype=@newname where upper(doctype)=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(UCase(oldName)))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            ' manageobj is matched by class id, not by old name, so its row follows the type even
            ' if its stored name had drifted.
            cmd = AccessDatabase.GetSqlStringCommand("update manageobj set name=@newname where upper(clsid)=@clsid")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@clsid", DbType.String, CObj(UCase(classId)))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            cmd = AccessDatabase.GetSqlStringCommand("update pdmrelationship set tartypename=@newname where tartypename=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(oldName))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            cmd = AccessDatabase.GetSqlStringCommand("update pdmprivatefolder set typename=@newname where typename=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(oldName))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            ' Folders are matched by class id rather than by name, so this update finds rows even
            ' when their stored goodsclsname differs from oldName.
            cmd = AccessDatabase.GetSqlStringCommand("update pdmfolder set goodsclsname=@newname where goodsclsid=@goodsclsid")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@goodsclsid", DbType.String, CObj(classId))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)


            cmd = AccessDatabase.GetSqlStringCommand("update pdmbroadcast set typename=@newname where typename=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(oldName))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)


            cmd = AccessDatabase.GetSqlStringCommand("update parttodoc set typename=@newname where typename=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(oldName))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

            cmd = AccessDatabase.GetSqlStringCommand("update prdphotodocfolder set doctype=@newname where doctype=@oldname")
            AccessDatabase.AddInParameter(cmd, "@newname", DbType.String, CObj(newName))
            AccessDatabase.AddInParameter(cmd, "@oldname", DbType.String, CObj(oldName))
            AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)


            AccessDatabase.CommitGlobalTransaction()
            strResult = ""
        Catch ex As Exception
            ' The existence check guards the rollback for failures thrown before
            ' StartGlobalTransaction, such as an error in the duplicate query itself.
            If AccessDatabase.IsExistGlobalTransaction() Then AccessDatabase.RollbackGlobalTransaction()
            strResult = ResourceComm.GetResourceInfo("M_UpdataTTypeErrorReason") & ex.Message
        End Try
        Return strResult

    End Function

    ''' <summary>
    ''' Creates a document type. It registers the type in pdmdoctype, classes and manageobj, fills
    ''' its property definitions (either the defaults or a copy of copyId's), and creates its data
    ''' table named after classId with a primary key on oid and version. It then adds copied columns
    ''' and grid tables and links the type into the class hierarchy under superId. Returns an empty
    ''' string on success or a localized message. classId becomes a table name, so it must be a
    ''' valid identifier for the target database. Bit 32 of datatype selects the layout with content
    ''' and product columns instead of the layout with an object id column.
    ''' </summary>
    Public Shared Function CreateDocType(ByVal classId As String, ByVal className As String, ByVal datatype As Integer, ByVal superId As String, ByVal bCopy As Boolean, Optional ByVal copyId As String = "", Optional ByVal dataVault As String = "pdmBinVault", Optional ByVal counterId As String = "", Optional ByVal createSoft As String = "") As String
        Dim strResult As String
        Dim cmd As System.Data.Common.DbCommand
        Dim ColPartType(,) As String

        Dim sSql As String, sSubSql As String
        Dim nIndex As Integer

        Dim m_RdCopy As BaseDataReader, sFieldType As String
        ' Rejects the call when either the id or the name already exists among document types,
        ' comparing both case-insensitively.
        cmd = AccessDatabase.GetSqlStringCommand("select * from pdmdoctype where upper(oid)=@oid or upper(name) =@name")
        AccessDatabase.AddInParameter(cmd, "@oid", DbType.String, CObj(UCase(classId)))
        AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(UCase(className)))
        If AccessDatabase.ExecuteDataSet(cmd).Tables(0).Rows.Count > 0 Then
            strResult = ResourceComm.GetResourceInfo("M_TTypeHadExistTheIdAndNameCannotSame")

        Else
            '20170810查看普通类名称是否与零件类型名称一致，告诉用户重新输入
            ColPartType = Define.g_PartTypeProcess.ColPartType
            ' Row 0 of ColPartType holds part subclass names, and a document type may not reuse
            ' one as its name or its id. With UBound 3 the loop compares columns 0, 1 and 2; with
            ' UBound 0 no comparison is made.
            If UBound(ColPartType, 2) > 0 Then
                For nIndex = 0 To UBound(ColPartType, 2) - 1
                    If UCase(ColPartType(0, nIndex)) = UCase(className) Then
                        strResult = ResourceComm.GetResourceInfoReplace("M_TTypeNameUsedInPartTypeReenter")
                        Return strResult
                    End If
                    If UCase(ColPartType(0, nIndex)) = UCase(classId) Then
                        strResult = ResourceComm.GetResourceInfoReplace("M_TTypeIdUsedInPartTypeReenter")
                        Return strResult
                    End If
                Next
            End If

            Try
                ' Starts before any insert so that the Catch block can roll back the metadata rows
                ' if table creation fails later.
                AccessDatabase.StartGlobalTransaction()

                ''d生成新类属性
                cmd = AccessDatabase.GetSqlStringCommand("insert into pdmdoctype(oid,name,datatype,viewer,template,appname,appid,apprevision,datavault,CounterID,CreateSoft)  values(@oid" & _
                    ",@name,'" & datatype & " ','1','none','none','none','none',@datavault,@CounterID,@CreateSoft)")
                AccessDatabase.AddInParameter(cmd, "@oid", DbType.String, CObj(classId))
                AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(className))
                AccessDatabase.AddInParameter(cmd, "@datavault", DbType.String, CObj(dataVault))
                AccessDatabase.AddInParameter(cmd, "@CounterID", DbType.String, CObj(counterId))
                AccessDatabase.AddInParameter(cmd, "@CreateSoft", DbType.String, CObj(createSoft))
                AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

                ' The classes row records datatype as attr and classId as the property table.
                ' CreateAttr and UpdateAttr later read that table name back through
                ' ClassDef.PropTable to know which table to alter.
                cmd = AccessDatabase.GetSqlStringCommand("insert into classes (id,name,attr,propTable,propDB) values(@id,@name" & _
                                    ",'" & datatype & "',@propTable,'" & conClassDB & "')")
                AccessDatabase.AddInParameter(cmd, "@id", DbType.String, CObj(classId))
                AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(className))
                AccessDatabase.AddInParameter(cmd, "@propTable", DbType.String, CObj(classId & " "))
                AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)


                ' manageobj links the class id to its display name; UpdateDocType renames this row
                ' and DeleteDocType removes it.
                cmd = AccessDatabase.GetSqlStringCommand("insert into manageobj (clsid,name) values(@clsid,@name)")
                AccessDatabase.AddInParameter(cmd, "@clsid", DbType.String, CObj(classId))
                AccessDatabase.AddInParameter(cmd, "@name", DbType.String, CObj(className))
                AccessDatabase.ExecuteNonQuery(cmd, AccessDatabase.g_transaction)

                ' Without a copy source the type gets the standard property rows, ordered by their
                ' DispIndex values 1 to 11. Their Name texts come from resources, and the filename
                ' label has its apostrophes doubled so it stays a valid SQL string literal.
                If bCopy = False Then
                    ''d生成默认类属性
                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','oid','图档内部流水号','varchar',64,' ',4101,' ',1,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','EvvovoObjectId','" & ResourceComm.GetResourceInfo("C_imgdocumentid") & "','varchar',64,' ',4101,' ',2,' ',0,100,100,'','1000000001',1)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','name','" & ResourceComm.GetResourceInfo("C_TName") & "','varchar',64,' ',256,' ',3,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','version','" & ResourceComm.GetResourceInfo("C_rev") & "','int',4,' ',21,' ',4,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','creater','" & ResourceComm.GetResourceInfo("C_founder") & "','varchar',32,' ',17,' ',5,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','createtime','" & ResourceComm.GetResourceInfo("C_createDate") & "','datetime',8,' ',17,' ',6,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','filename','" & Replace(ResourceComm.GetResourceInfo("C_SFName"), "'", "''") & "','varchar',255,' ',17,' ',7,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','securitylevel','" & ResourceComm.GetResourceInfo("M_seculevel") & "','int',4,' ',17,' ',8,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','status','" & ResourceComm.GetResourceInfo("C_status") & "','varchar',8,' ',17,' ',9,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    ' Types with bit 32 set in datatype also get definitions for the content and
                    ' product columns, which the table creation below adds for the same bit.
                    If (datatype And 32) = 32 Then
                        sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','content','" & ResourceComm.GetResourceInfo("M_Content") & "','text',16,' ',1,' ',11,' ',1,100,100,'','1000000001',0)"
                        AccessDatabase.ExecuteNonQuery(sSql)

                        AccessDatabase.ExecuteNonQuery("insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','product','相关产品','varchar',32,',',129,'',10,'',1,100,100,'','1000000001',0)")
                    End If

                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','filetype','" & ResourceComm.GetResourceInfo("M_filetype") & "','varchar',64,' ',145,' ',10,' ',0,100,100,'','1000000001',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    ' Every new default type starts with one security level row holding 3, whereas
                    ' a copied type receives all of copyId's levels.
                    sSql = "insert into classsecuritylevels  (class,securityLevel) values('" & classId & "',3)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                Else
                    ' The copy clones every property row of copyId under the new class id, keeping
                    ' names, types, flags, grid names, groups and display order.
                    sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select '" & classId & "', prop,name, datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull,width,height,gridname,attrgroup,IsOnly  From classprops where class='" & copyId & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)


                    sSql = "insert into classsecuritylevels (class,securityLevel) select '" & classId & "',securityLevel from classsecuritylevels where class='" & copyId & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                End If

                ' The base columns match the standard property rows. The 'sql' database type gets
                ' datetime and text; any other database type gets date and clob. Types with bit 32
                ' set add product and content columns, and the others add an object id column.
                If (datatype And 32) = 32 Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        sSql = "CREATE TABLE " & classId & " (oid varchar (64) NOT NULL ," & _
                                "version int NOT NULL ," & _
                                "name varchar (64) NULL ," & _
                                "createtime datetime NULL ," & _
                                "creater varchar (32) NULL ," & _
                                "filename varchar (255) NULL ," & _
                                "securitylevel int NULL ," & _
                                "status varchar (8) NULL ," & _
                                "filetype varchar(64) NULL ," & _
                                "product varchar (32) NULL ," & _
                                "content text NULL)"
                    Else
                        sSql = "CREATE TABLE " & classId & " (oid varchar (64) NOT NULL ," & _
                                "version int NOT NULL ," & _
                                "name varchar (64) NULL ," & _
                                "createtime date NULL ," & _
                                "creater varchar (32) NULL ," & _
                                "filename varchar (255) NULL ," & _
                                "securitylevel int NULL ," & _
                                "status varchar (8) NULL ," & _
                                "filetype varchar(64) NULL ," & _
                                "product varchar (32) NULL ," & _
                                "content clob NULL)"

                    End If


                Else
                    If AccessDatabase.DatabaseType = "sql" Then
                        sSql = "CREATE TABLE " & classId & " (oid varchar (64) NOT NULL ," & _
                        "version int NOT NULL ," & _
                        "name varchar (64) NULL ," & _
                        "createtime datetime NULL ," & _
                        "creater varchar (32) NULL ," & _
                        "filename varchar (255) NULL ," & _
                        "securitylevel int NULL ," & _
                        "status varchar (8)  NULL," & _
                        "filetype varchar(64) NULL,EvvovoObjectId varchar(64) NULL)"
                    Else
                        sSql = "CREATE TABLE " & classId & " (oid varchar (64) NOT NULL ," & _
                        "version int NOT NULL ," & _
                        "name varchar (64) NULL ," & _
                        "createtime date NULL ," & _
                        "creater varchar (32) NULL ," & _
                        "filename varchar (255) NULL ," & _
                        "securitylevel int NULL ," & _
                        "status varchar (8)  NULL," & _
                        "filetype varchar(64) NULL,EvvovoObjectId varchar(64) NULL)"
                    End If
                End If

                AccessDatabase.ExecuteNonQuery(sSql)

                ' The composite key allows one row per oid and version, so each version of a
                ' document is a separate row.
                sSql = "Alter TABLE " & classId & " ADD CONSTRAINT PRIMARY_KEY PRIMARY KEY ([oid],[version])"
                AccessDatabase.ExecuteNonQuery(sSql)

                ' For a copy, columns for copyId's extra properties are added to the new table.
                ' The base columns already created are excluded by prop name so that they are not
                ' added a second time.
                If bCopy Then
                    '找出继承类的属性建表
                    If AccessDatabase.DatabaseType = "sql" Then
                        sSubSql = "alter table "
                    Else
                        sSubSql = "modify "
                    End If
                    If (datatype And 32) = 32 Then
                        sSql = "select * from classprops where class='" & copyId & "' and prop<>'creater' and prop<>'createtime' and prop<>'filename' and prop<>'filetype' and prop<>'name' and prop<>'oid' and prop<>'securitylevel' and prop<>'status' and prop<>'version' and prop<>'product' and prop<>'content'"
                    Else
                        sSql = "select * from classprops where class='" & copyId & "' and prop<>'creater' and prop<>'createtime' and prop<>'filename' and prop<>'filetype' and prop<>'name' and prop<>'oid' and prop<>'securitylevel' and prop<>'status' and prop<>'version' and prop<>'EvvovoObjectId' "
                    End If

                    m_RdCopy = New BaseDataReader(sSql)
                    Do While m_RdCopy.Read
                        ' Maps each stored property type to a column type: datetime becomes
                        ' datetime or date depending on the database type, varchar takes the
                        ' stored length, bool is held as int, and other types are used as stored.
                        ' For example, prop 'weight' of type varchar with length 20 on class 'DWG'
                        ' under the 'sql' type yields 'alter table DWG add weight varchar(20)
                        ' null'.
                        sFieldType = m_RdCopy.Item("dataType").ToString
                        If sFieldType = "datetime" Then
                            If AccessDatabase.DatabaseType = "sql" Then
                                sSql = "alter table " & classId & " add " & m_RdCopy.Item("Prop").ToString & " datetime"
                            Else
                                sSql = "modify " & classId & " add " & m_RdCopy.Item("Prop").ToString & " date"
                            End If
                        ElseIf sFieldType = "varchar" Then
                            sSql = sSubSql & classId & " add " & m_RdCopy.Item("Prop").ToString & " " & sFieldType & _
                                "(" & m_RdCopy.Item("length").ToString & ")"
                        ElseIf sFieldType = "bool" Then
                            sSql = sSubSql & classId & " add " & m_RdCopy.Item("Prop").ToString & " int "
                        Else
                            sSql = sSubSql & classId & " add " & m_RdCopy.Item("Prop").ToString & " " & sFieldType
                        End If
                        ' Every copied column is nullable, as are all base columns except oid and
                        ' version.
                        sSql = sSql & " null"
                        AccessDatabase.ExecuteNonQuery(sSql)

                        '网格
                        If (CInt(m_RdCopy.Item("attr")) And 512) = 512 And (m_RdCopy.Item("gridname").ToString <> "") Then
                            '判断表是否有，没有则创建，有则新增补充字段长度问题
                            sSql = "select * from sysobjects where name = '" & classId & m_RdCopy.Item("gridname").ToString & "'"
                            ' The grid table name is the class id followed by gridname, so class
                            ' 'DWG' with grid 'Items' uses 'DWGItems'. The first property naming
                            ' that grid creates the table with an oid column, and later ones add
                            ' one varchar column each, sized by the stored length.
                            Dim m_rdGrid As New BaseDataReader(sSql)
                            If Not m_rdGrid.Read Then
                                sSql = "create table " & classId & m_RdCopy.Item("gridname").ToString & " (oid varchar(64), " & m_RdCopy.Item("prop").ToString & " varchar(" & m_RdCopy.Item("length").ToString & ") )"
                            Else
                                sSql = "alter table " & classId & m_RdCopy.Item("gridname").ToString & " add " & m_RdCopy.Item("prop").ToString & " varchar(" & m_RdCopy.Item("length").ToString & ") "
                            End If
                            ' The lookup reader is closed before the DDL runs, so each loop pass
                            ' opens and releases its own reader.
                            m_rdGrid.Close()
                            AccessDatabase.ExecuteNonQuery(sSql)
                        End If
                    Loop
                    m_RdCopy.Close()
                End If

                ' A root type is stored at level 0 with an empty superclass. A child copies its
                ' parent's pdmlevel plus one through insert-select, so a parent at level 2 gives a
                ' child at level 3. A superId that has no hierarchy row inserts nothing.
                If superId = "" Then
                    sSql = "insert into FenmeNoClassHierachy(pdmclassid,pdmsuperclassid,pdmtype,pdmlevel,pdmremark)  values('" & classId & "','','pdmdoctype',0,'')"
                    AccessDatabase.ExecuteNonQuery(sSql)
                Else
                    sSql = "insert into FenmeNoClassHierachy(pdmclassid,pdmsuperclassid,pdmtype,pdmlevel,pdmremark)  select '" & classId & "','" & superId & "','pdmdoctype', pdmlevel+1,'' from  FenmeNoClassHierachy where pdmclassid='" & superId & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)
                End If


                AccessDatabase.CommitGlobalTransaction()
                strResult = ""
            Catch ex As Exception
                If AccessDatabase.IsExistGlobalTransaction() Then AccessDatabase.RollbackGlobalTransaction()
                strResult = ResourceComm.GetResourceInfo("M_NewTTypeFileErrorReason") & ex.Message

            End Try
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Deletes a document type with its metadata, rights, hierarchy row, data table, grid tables
    ''' and folder links, and removes it from workflow applicability lists, all in one trans-task
    ''' batch. It refuses while a dictionary entry still references the type and returns a message
    ''' naming className. Returns an empty string on success; otherwise it returns the error prefix
    ''' followed by either the ExecuteTransTasks text or the exception message.
    ''' </summary>
    Public Shared Function DeleteDocType(ByVal classId As String, ByVal className As String) As String
        Dim strResult As String
        Dim sm As BaseDataReader
        Dim sSql As String

        ' Dictionary doctype values hold type ids wrapped in '@'. The pattern '%@DWG@%' therefore
        ' finds entries for DWG even when DWG is listed together with other ids.
        sSql = "select doctype from newdictionary where doctype like '%@" & classId & "@%'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("M_DictionaryDatabaseExistType") & _
                               " 【" & className & "】 " & ResourceComm.GetResourceInfo("M_FirstDeleteDictionary")

            Return strResult
        Else
            sm.Close()
        End If


        Try
            AccessDatabase.StartTransTasks()

            sSql = "delete from pdmdoctype where oid='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from classes where id='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from classprops where class='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from manageobj where clsid='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from classsecuritylevels where class='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' Function rights whose objType is this class are removed too, so that no role keeps
            ' permissions on a deleted type.
            sSql = "delete from FunRolePower where objType ='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from FenmeNoClassHierachy where pdmclassid='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' Dropping the data table discards every document row stored for the type;
            ' CheckDocExist can report beforehand whether any rows exist.
            sSql = "drop table " & classId
            AccessDatabase.ExecuteNonQuery(sSql)


            ' Grid tables are named class id plus gridname, the same way CreateDocType and
            ' CreateAttr create them. distinct avoids dropping a shared grid table twice, and trim
            ' leaves out blank names.
            sSql = "select distinct gridname from classprops where class = '" & classId & "' and trim(gridname) <> ''"
            sm = New BaseDataReader(sSql)
            Do While sm.Read
                sSql = "drop table " & classId & sm.Item("gridname").ToString
                AccessDatabase.ExecuteNonQuery(sSql)
            Loop
            sm.Close()

            ' Removes the folder-to-doctype links that point at this type.
            sSql = "delete from FenmeNoFolderDoctype where doctypeid='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' Removes the first occurrence of 'classId@' from each workflow's classapplicable
            ' list. With list 'A@B@C@' and classId 'B', instr is 3, the left part is 'A@', and the
            ' right part takes 6-3-2+1 = 2 characters, 'C@', giving 'A@C@'. When the id starts the
            ' list, iif supplies an empty left part, so classId 'A' gives 'B@C@'.
            sSql = "update workflows set classapplicable  =iif(instr(classapplicable, '" & classId & "@')=1,'', " & _
                "left(classapplicable, instr(classapplicable, '" & classId & "@') - 1)) + '' + " & _
                "right(classapplicable, len(classapplicable) - instr(classapplicable, '" & classId & "@') - len('" & classId & "@') + 1) where instr(classapplicable, '" & classId & "@') > 0"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' ExecuteTransTasks returns an empty string when the batch succeeds; any other text is
            ' treated as the failure reason and gets the error prefix.
            strResult = AccessDatabase.ExecuteTransTasks
            If strResult <> "" Then
                strResult = ResourceComm.GetResourceInfo("M_DelTTypeErrorReason") & strResult
            End If
        Catch ex As Exception
            ' Cancels the trans-task batch begun by StartTransTasks when any step throws before
            ' ExecuteTransTasks.
            AccessDatabase.CancelTransTasks()
            strResult = ResourceComm.GetResourceInfo("M_DelTTypeErrorReason") & ex.Message

        End Try

        Return strResult
    End Function

    '新建零件分类时添加相关类属性
    Public Shared Function CreatePartClassSystemAttribute(ByVal className As String) As String
        ' Gives a new part subclass copies of the PartRevision property rows whose attr has bit 1,
        ' 2 or 4 set. It then registers the subclass in classes with PartRevision as its property
        ' table, so no separate data table is created for it. Returns the raw exception message on
        ' failure, without a resource prefix, or an empty string on success.
        Dim strResult As String
        Dim sSql As String
        Try
            ''d生成新类属性


            sSql = "insert into classprops  (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select '" & className & _
                "',prop,name,datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull,width,height,gridname,attrgroup,IsOnly from classprops where class='partrevision' and ((attr band 1) =1 or (attr band 2)=2 or (attr band 4) = 4)"
            AccessDatabase.ExecuteNonQuery(sSql)
            ' The copied classification property, found by prop id 'type' together with its
            ' localized name, gets attr 148 in the subclass; InsertPartChildClassAttr makes the
            ' same change.
            sSql = "update  classprops set attr =148  where prop = 'type' and name='" & ResourceComm.GetResourceInfoReplace("C_partClassify") & "' and class = '" & className & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "insert into classes (id,name,attr,propTable,propDB) values('" & className & "','" & className & "','6','PartRevision','pdm2012')"
            AccessDatabase.ExecuteNonQuery(sSql)

            strResult = ""

        Catch ex As Exception
            strResult = ex.Message
        End Try
        Return strResult

    End Function

    ''' <summary>
    ''' Deletes a part subclass through g_PartTypeProcess.Delete, whose empty result means success;
    ''' only then are the subclass's property rows removed. Returns Delete's message when it
    ''' refuses, the exception message when either step throws, or an empty string.
    ''' </summary>
    Public Shared Function DeletePartChildClass(ByVal className As String) As String
        Dim strResult As String

        Try
            strResult = Define.g_PartTypeProcess.Delete(className)

            If strResult = "" Then
                DeleteClassAttr(className)
                DeletePartChildClass = ""
                Exit Function
            Else
                DeletePartChildClass = strResult
                Exit Function
            End If
        Catch ex As Exception
            DeletePartChildClass = ex.Message
        End Try

    End Function

    '零件子类被删除后，其属性自动删除
    Public Shared Sub DeleteClassAttr(ByVal className As String)
        ' Removes every property row of the class. Exceptions are rethrown so that callers such as
        ' DeletePartChildClass can turn them into their result.
        Dim sSql As String
        Try
            sSql = "delete from classprops where class='" & className & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Deletes only the listed properties. prop is inserted verbatim after 'in', so it must be a
    ''' parenthesised SQL list such as ('color','weight').
    ''' </summary>
    Public Shared Sub DeleteClassAttr(ByVal className As String, ByVal prop As String)
        Dim sSql As String
        Try
            sSql = "delete from classprops where class='" & className & "' and prop in " & prop
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Copies the named PartRevision property rows into a part subclass. inCondition is a
    ''' parenthesised SQL list placed after 'in', for example ('type','weight'). The classification
    ''' property then gets attr 148, as in CreatePartClassSystemAttribute, in case it was among the
    ''' copied rows.
    ''' </summary>
    Public Shared Sub InsertPartChildClassAttr(ByVal className As String, ByVal inCondition As String)
        Dim sSql As String
        Try
            sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select '" & className & "' as class,prop,name,datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull,width,height,gridname,attrgroup,IsOnly from classprops where class='partrevision' and prop in " & inCondition
            AccessDatabase.ExecuteNonQuery(sSql)
            sSql = "update  classprops set attr =148  where prop = 'type' and name='" & ResourceComm.GetResourceInfoReplace("C_partClassify") & "' and class = '" & className & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    ''' <summary>
    ''' Makes inCondition the complete set of unique properties of the class: the listed props get
    ''' IsOnly 1, and every other prop of the same class gets 0.
    ''' </summary>
    Public Shared Sub UpdatePartChildClassOnlyAttr(ByVal className As String, ByVal inCondition As String)
        Dim sSql As String
        Try
            sSql = "update classprops set IsOnly = 1 where class='" & className & "' and prop in " & inCondition
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "update classprops set IsOnly = 0 where class='" & className & "' and prop not in " & inCondition
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub
    '更新唯一属性
    Public Shared Function UpdateClassOnlyAttr(ByVal className As String, ByVal isOnly As Integer, ByVal prop As String) As String
        ' Sets IsOnly for a single property. The empty result is assigned before the Try, so the
        ' function returns an empty string unless the update throws, in which case it returns the
        ' exception message.
        UpdateClassOnlyAttr = ""
        Dim sSql As String
        Try
            sSql = "update classprops set IsOnly = " & isOnly & " where class='" & className & "' and prop = '" & prop & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception
            UpdateClassOnlyAttr = ex.Message
        End Try
    End Function

    ''' <summary>
    ''' Copies the listed ProductFolder property rows to a folder subclass; inCondition is a
    ''' parenthesised SQL list placed after 'in'.
    ''' </summary>
    Public Shared Sub InsertProductFolderClassAttr(ByVal className As String, ByVal inCondition As String)
        Dim sSql As String
        Try
            sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select '" & className & "',prop,name,datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull,width,height,gridname,attrgroup,IsOnly from classprops where class='ProductFolder' and prop in " & inCondition
            AccessDatabase.ExecuteNonQuery(sSql)
        Catch ex As Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' True when the data table named clsId holds at least one row, that is, when documents of that
    ''' type exist.
    ''' </summary>
    Public Shared Function CheckDocExist(ByVal clsId As String) As Boolean
        CheckDocExist = False
        Dim sm As BaseDataReader
        Dim sSql As String
        sSql = "select * from " & clsId
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            CheckDocExist = True
        End If

        sm.Close()

    End Function

    ''' <summary>
    ''' True when at least one partrevision row has the given type value.
    ''' </summary>
    Public Shared Function CheckPartExist(ByVal partType As String) As Boolean
        CheckPartExist = False
        Dim sm As BaseDataReader
        Dim sSql As String
        sSql = "select * from partrevision where type='" & partType & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            CheckPartExist = True
        End If

        sm.Close()

    End Function

    ''' <summary>
    ''' Renames a product main type in classes, and in the typename of products and product
    ''' categories, as one trans-task batch. Main types are the classes rows with attr 2053; both
    ''' this duplicate check and CreatePrdCat's filter on that value.
    ''' </summary>
    Public Shared Function UpdatePrdCat(ByVal classId As String, ByVal newName As String, ByVal oldName As String) As String
        Dim sm As BaseDataReader
        Dim sSql As String
        Dim strResult As String

        sSql = "select * from classes where upper(name)='" & UCase(newName) & "' and attr=2053"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("M_ProductMainTypeNameHadExistInputOtherNameThenSaved")
        Else
            sm.Close()
            Try
                AccessDatabase.StartTransTasks()
                sSql = "update classes set name='" & newName & " ' where upper(id)='" & UCase(classId) & "'"
                AccessDatabase.ExecuteNonQuery(sSql)

                ' Products and categories are matched case-insensitively on oldName, so oldName
                ' must be the type's current name.
                sSql = "update product set typename='" & newName & " ' where upper(typename)='" & UCase(oldName) & "'"
                AccessDatabase.ExecuteNonQuery(sSql)
                sSql = "update productcategory set typename='" & newName & " ' where upper(typename)='" & UCase(oldName) & "'"
                AccessDatabase.ExecuteNonQuery(sSql)

                strResult = AccessDatabase.ExecuteTransTasks
                If strResult <> "" Then
                    strResult = ResourceComm.GetResourceInfo("M_UpdateProductMainTypePropertyErrorReason") & strResult
                End If

            Catch ex As Exception
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_UpdateProductMainTypePropertyErrorReason") & ex.Message

            End Try
        End If
        Return strResult

    End Function

    ''' <summary>
    ''' Creates a product main type: a classes row with attr 2053 and propTable 'product', plus a
    ''' manageobj row. It then adds either the standard product property rows with security level 3,
    ''' or a copy of copyId's property rows and security levels. No table is created, because the
    ''' classes row names the shared product table as propTable. Returns an empty string on success
    ''' or a localized message.
    ''' </summary>
    Public Shared Function CreatePrdCat(ByVal classId As String, ByVal className As String, ByVal bCopy As Boolean, Optional ByVal copyId As String = "") As String
        Dim strResult As String
        Dim sm As BaseDataReader
        Dim sSql As String

        sSql = "select * from classes where (upper(id)='" & UCase(classId) & "' or upper(name)='" & UCase(className) & "') and attr=2053"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("M_ProductMainTypeHadExistTheIdAndNameCannotSame")
        Else
            sm.Close()

            Try
                AccessDatabase.StartTransTasks()

                sSql = "insert into classes (id,name,attr,propTable,propDB) values('" & classId & "','" & className & _
                "',2053,'product','" & conClassDB & "')"
                AccessDatabase.ExecuteNonQuery(sSql)

                ' manageobj is filled positionally, so this insert depends on the table's column
                ' order being clsid then name, the columns CreateDocType names explicitly.
                sSql = "insert into manageobj values('" & classId & "','" & className & "')"
                AccessDatabase.ExecuteNonQuery(sSql)

                If bCopy = False Then
                    ' The standard product rows fill only the columns up to pdmnull, so width,
                    ' height, gridname, attrgroup and IsOnly take whatever the table supplies when
                    ' they are omitted.
                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                            classId & "','productid','" & ResourceComm.GetResourceInfo("M_ProductId") & "','varchar',64,' ',4101,' ',1,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','innercode','" & ResourceComm.GetResourceInfo("C_PdcSCode") & "','varchar',4,' ',2,' ',2,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','Status','" & ResourceComm.GetResourceInfo("C_status") & "','int',4,' ',33,' ',4,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','SecurityLevel','" & ResourceComm.GetResourceInfo("M_seculevel") & " ','int',4,'3',33,' ',5,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','Typename','" & ResourceComm.GetResourceInfo("M_ProductClsss") & "','varchar',64,' ',1,' ',3,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','remark','" & ResourceComm.GetResourceInfo("C_note") & "','varchar',256,' ',1,' ',6,' ',1)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','Createtime','" & ResourceComm.GetResourceInfo("C_createDate") & "','datetime',8,' ',33,' ',7,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) values('" & _
                    classId & "','Creator','" & ResourceComm.GetResourceInfo("C_founder") & "','varchar',32,' ',33,' ',8,' ',0)"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classsecuritylevels (class,securityLevel) values('" & classId & "',3)"
                    AccessDatabase.ExecuteNonQuery(sSql)


                Else
                    ' The copy selects the same column subset as the standard rows above.
                    sSql = "insert into classprops(Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull) select '" & classId & "', prop,name, datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull  From classprops where class='" & copyId & "'"

                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "insert into classsecuritylevels (class,securityLevel)  select '" & classId & "',securityLevel from classsecuritylevels where class='" & copyId & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                End If

                strResult = AccessDatabase.ExecuteTransTasks
                If strResult <> "" Then
                    strResult = ResourceComm.GetResourceInfo("M_NewProductMainTypeFileErrorReason") & strResult
                End If
            Catch ex As Exception
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_NewProductMainTypeFileErrorReason") & ex.Message

            End Try
        End If

        Return strResult

    End Function

    ''' <summary>
    ''' Deletes a product main type's metadata and rights after confirming that no product and no
    ''' product category still uses className as typename. Each blocking case returns its own
    ''' message naming the type. Returns an empty string on success.
    ''' </summary>
    Public Shared Function DeletePrdCat(ByVal classId As String, ByVal className As String) As String
        Dim strResult As String
        Dim sm As BaseDataReader
        Dim sSql As String
        sSql = "select * from product where typename='" & className & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("C_produBclass") & _
            " 【" & className & "】 " & ResourceComm.GetResourceInfo("M_FirstDelAllProduct")
            Return strResult
        Else
            sm.Close()
        End If
        sSql = "select * from productcategory where typename='" & className & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("C_produBclass") & _
            " 【" & className & "】 " & ResourceComm.GetResourceInfo("M_FirstDelAllProductSubclass")
            Return strResult
        Else
            sm.Close()
        End If

        Try
            AccessDatabase.StartTransTasks()
            sSql = "delete from classes where id='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from classprops where class='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from manageobj where clsid='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from classsecuritylevels where class='" & classId & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from FunRolePower where objType ='" & classId & "'"

            AccessDatabase.ExecuteNonQuery(sSql)

            strResult = AccessDatabase.ExecuteTransTasks
            If strResult <> "" Then
                strResult = ResourceComm.GetResourceInfo("M_DelMainProductErrorReason") & strResult
            End If


        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            strResult = ResourceComm.GetResourceInfo("M_DelMainProductErrorReason") & ex.Message

        End Try

        Return strResult

    End Function

    ''' <summary>
    ''' Changes a product category's remark, matching the category name case-insensitively. A name
    ''' that matches no row changes nothing and still returns an empty string.
    ''' </summary>
    Public Shared Function UpdatePrdCatSub(ByVal className As String, ByVal remark As String) As String
        Dim sSql As String
        Try
            sSql = "update productcategory set remark='" & remark & " ' where upper(categoryname)='" & UCase(className) & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
            UpdatePrdCatSub = ""
        Catch ex As Exception
            UpdatePrdCatSub = ResourceComm.GetResourceInfo("M_UpdateProductSubclassErrorReason") & ex.Message
        End Try

    End Function

    ''' <summary>
    ''' Creates a product category under main type classId. The row gets a single space as parent,
    ''' status 0, the current user as creator, the current time from DelCommFunc.DatNow, and
    ''' security level 3. Category names must be unique regardless of case across all main types.
    ''' </summary>
    Public Shared Function CreatePrdCatSub(ByVal classId As String, ByVal className As String, ByVal remark As String) As String
        Dim strResult As String

        Dim sm As BaseDataReader
        Dim sSql As String
        sSql = "select * from ProductCategory where upper(categoryname)='" & UCase(className) & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("M_ProductClassHadExistChangeNameThenSave")
        Else
            sm.Close()

            Try
                AccessDatabase.StartTransTasks()
                sSql = "insert into productcategory (typename,categoryname,pcategoryname,remark,status,creator, createtime,securitylevel)  " & _
                "values('" & classId & "','" & className & "',' ','" & remark & "',0,'" & _
                g_PdmSystem.CurUser & "','" & DelCommFunc.DatNow() & "',3)"
                AccessDatabase.ExecuteNonQuery(sSql)


                ' Category security rows are keyed 'prdcat__' plus the category name, for example
                ' 'prdcat__Pumps'; DeletePrdCatSub removes the same key.
                sSql = "insert into classsecuritylevels (class,securityLevel) values('prdcat__" & className & "',3)"
                AccessDatabase.ExecuteNonQuery(sSql)

                strResult = AccessDatabase.ExecuteTransTasks
                If strResult <> "" Then
                    strResult = ResourceComm.GetResourceInfo("M_NewProductClassFileErrorReason") & strResult
                End If
            Catch ex As Exception
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_NewProductClassFileErrorReason") & ex.Message

            End Try
        End If
        Return strResult
    End Function

    ''' <summary>
    ''' Deletes a product category after checking that no product is assigned to it and that no
    ''' category names it as parent, each failed check returning its own message. It then removes
    ''' the category's security row and its productcategory row in one batch.
    ''' </summary>
    Public Shared Function DeletePrdCatSub(ByVal className As String) As String
        Dim strResult As String
        Dim sm As BaseDataReader
        Dim sSql As String
        sSql = "select * from ProductsInCategory where categoryname='" & className & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()

            strResult = ResourceComm.GetResourceInfo("M_ProductClsss") & _
            " 【" & className & "】 " & ResourceComm.GetResourceInfo("M_FirstDelAllProduct")
            Return strResult
        Else
            sm.Close()
        End If


        sSql = "select * from productcategory where pcategoryname='" & className & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()

            strResult = ResourceComm.GetResourceInfo("M_ProductClsss") & _
            " 【" & className & "】 " & ResourceComm.GetResourceInfo("M_FirstDelAllSubclass")
            Return strResult
        Else
            sm.Close()
        End If


        Try
            AccessDatabase.StartTransTasks()

            sSql = "delete from classsecuritylevels where class='prdcat__" & className & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            sSql = "delete from productcategory where categoryname='" & className & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            strResult = AccessDatabase.ExecuteTransTasks
            If strResult <> "" Then
                strResult = ResourceComm.GetResourceInfo("M_DelProductClassErrorReason") & strResult
            End If
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            strResult = ResourceComm.GetResourceInfo("M_DelProductClassErrorReason") & ex.Message

        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Adds a property to a class. It validates uniqueness, writes the classprops row, and adds a
    ''' column to the class's property table for every class type except 'prd'. It also creates or
    ''' extends a grid table, and for parts it extends IntegratedPdm and registers the property in
    ''' every user's property order. propId is ByRef because for 'prd' it is replaced by a generated
    ''' field name, which the caller receives. Returns an empty string on success or a localized
    ''' message.
    ''' </summary>
    Public Shared Function CreateAttr(ByVal classType As String, ByVal classId As String, ByRef propId As String, ByVal propName As String, ByVal propAttr As Integer, ByVal propType As String, ByVal propLength As Integer, ByVal defaultValue As String, ByVal propNull As Integer, ByVal dispIndex As Integer, ByVal propIsOnly As Integer, Optional ByVal propGrid As String = "", Optional ByVal propGroup As String = "") As String
        Dim classDef As ClassDef
        Dim strResult As String
        Dim n As Integer, lField As Integer
        Dim m_Rd As BaseDataReader
        Dim sTable As String, sSql As String, sSubSql As String
        ' Both the prop id and the display name must be new within the class, compared
        ' case-insensitively.
        sSql = "select class from classprops where upper(class)='" & UCase(classId) & "' and (upper(prop)='" & UCase(propId) & "' or upper(name)='" & UCase(propName) & "')"
        m_Rd = New BaseDataReader(sSql)
        If m_Rd.HasRows Then
            m_Rd.Close()
            strResult = ResourceComm.GetResourceInfo("M_PropertyHadExistTheIdAndNameCannotRepeat")
            Return strResult
        Else
            m_Rd.Close()

            ' PARTREVISION and PARTTOPART are also checked against each other, so a part property
            ' and a part-relation property never share an id or a name.
            If UCase(classId) = "PARTREVISION" Then
                sSql = "select class from classprops where upper(class)='PARTTOPART' and (upper(prop)='" & UCase(propId) & "' or upper(name)='" & UCase(propName) & "')"
                m_Rd = New BaseDataReader(sSql)
                If m_Rd.HasRows Then
                    m_Rd.Close()
                    strResult = ResourceComm.GetResourceInfoReplace("M_PartRelationPropertyHadExistTheIdAndNameCannotRepeat")
                    Return strResult
                Else
                    m_Rd.Close()
                End If
            ElseIf UCase(classId) = "PARTTOPART" Then
                sSql = "select class from classprops where upper(class)='PARTREVISION' and (upper(prop)='" & UCase(propId) & "' or upper(name)='" & UCase(propName) & "')"
                m_Rd = New BaseDataReader(sSql)
                If m_Rd.HasRows Then
                    m_Rd.Close()
                    strResult = ResourceComm.GetResourceInfoReplace("M_PartPropertyHadExistTheIdAndNameCannotRepeat")
                    Return strResult
                Else
                    m_Rd.Close()
                End If
            End If

            classDef = New ClassDef

            ' ClassDef reads the classes row for classId; its PropTable is the table that receives
            ' the new column.
            classDef.DbSelect(" where id='" & classId & "'", CType(0, BaseDataSet.SelectType))
            sTable = classDef.PropTable
            ' Product properties get generated ids: the highest number after 'field' is found and
            ' incremented. With props field1, field3 and name, lField ends at 3 and propId becomes
            ' 'field4'; with no field props at all it becomes 'field1'.
            If classType = "prd" Then
                '计算field
                sSql = "select prop from classprops where upper(class)='" & UCase(classId) & "'"
                m_Rd = New BaseDataReader(sSql)
                lField = 0
                n = 0
                Do While m_Rd.Read
                    If Left(m_Rd.Item("prop").ToString, 5) = "field" Then
                        n = CInt(Mid(Trim(m_Rd.Item("prop").ToString), 6))
                        If n > lField Then
                            lField = n
                        End If
                    End If
                Loop
                m_Rd.Close()

                lField = lField + 1
                propId = "field" & CStr(lField)
            End If

            Try
                AccessDatabase.StartTransTasks()


                ''d生成新类属性
                sSql = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) values('" & classId & "','" & propId & "','" & propName & "','" & propType & "'," & propLength & ",'" & defaultValue & "'," & propAttr & ",'',"
                sSql = sSql & dispIndex & ",'',"
                sSql = sSql & propNull & ",0,0,'" & propGrid & "','" & propGroup & "'," & propIsOnly & ")"

                AccessDatabase.ExecuteNonQuery(sSql)


                ' 'prd' properties exist only in classprops. Every other class type gets a
                ' nullable column, using the same type mapping as CreateDocType's copied columns.
                If classType <> "prd" Then
                    If propType = "datetime" Then
                        If AccessDatabase.DatabaseType = "sql" Then
                            sSql = "alter table " & sTable & " add " & propId & " datetime"
                        Else
                            sSql = "alter table " & sTable & " add " & propId & " date"
                        End If
                    ElseIf propType = "varchar" Then
                        sSql = "alter table " & sTable & " add " & propId & " varchar (" & propLength & ")"

                    ElseIf propType = "bool" Then
                        sSql = "alter table " & sTable & " add " & propId & " int"
                    Else
                        sSql = "alter table " & sTable & " add " & propId & " " & propType
                    End If

                    sSql = sSql & " null"

                    AccessDatabase.ExecuteNonQuery(sSql)


                End If

                '网格
                If propAttr = 512 And (propGrid <> "") Then
                    ' Grid handling here requires attr to equal 512 exactly. The grid table is
                    ' named class id plus propGrid, so class 'DWG' with grid 'Items' uses
                    ' 'DWGItems'; the table is created with oid if it is missing, and extended
                    ' otherwise.
                    sSql = "select * from sysobjects where name = '" & classId & propGrid & "'"
                    m_Rd = New BaseDataReader(sSql)
                    If Not m_Rd.HasRows Then
                        sSql = "create table " & classId & propGrid & " (oid varchar(64), " & propId & " varchar(" & CStr(propLength) & ") )"
                    Else
                        sSql = "alter table " & classId & propGrid & " add " & propId & " varchar(" & CStr(propLength) & ") "
                    End If
                    m_Rd.Close()
                    AccessDatabase.ExecuteNonQuery(sSql)
                End If

                ' Part properties are mirrored as a nullable column in IntegratedPdm, using the
                ' same type mapping.
                If classType = "part" Then
                    sSubSql = ""
                    If propType = "datetime" Then
                        If AccessDatabase.DatabaseType = "sql" Then
                            sSubSql = "alter table IntegratedPdm  add " & propId & "  datetime"
                        Else
                            sSubSql = "alter table IntegratedPdm  add " & propId & "  date"
                        End If
                    ElseIf propType = "varchar" Then
                        sSubSql = "alter table IntegratedPdm  add " & propId & " varchar (" & propLength & ")"

                    ElseIf propType = "bool" Then
                        sSubSql = "alter table IntegratedPdm  add " & propId & "  int"
                    Else
                        sSubSql = "alter table IntegratedPdm  add " & propId & " " & propType
                    End If
                    sSubSql = sSubSql & " null"
                    AccessDatabase.ExecuteNonQuery(sSubSql)


                    ' Adds one order entry for the new property for each distinct user already
                    ' present in the property order table, marked shown (pdmisshow 1) at
                    ' dispIndex. An empty order table receives no entries.
                    sSql = "insert into FenmeNoPropOrder(pdmuserid, pdmtypeid, pdmpropid, pdmpropname,pdmserial,pdmisshow,pdmremark) select distinct pdmuserid, 'partrevision','" & propId & "','" & propName & "'," & dispIndex & ",1,' ' from FenmeNoPropOrder"
                    AccessDatabase.ExecuteNonQuery(sSql)
                End If

                If classType = "ass" And classId = "parttopart" Then
                    sSql = "insert into FenmeNoPropOrder(pdmuserid, pdmtypeid, pdmpropid, pdmpropname,pdmserial,pdmisshow,pdmremark) select distinct pdmuserid, 'parttopart','" & propId & "','" & propName & "'," & dispIndex & ",1,' ' from FenmeNoPropOrder"
                    AccessDatabase.ExecuteNonQuery(sSql)

                End If
                strResult = AccessDatabase.ExecuteTransTasks
                If strResult <> "" Then
                    strResult = ResourceComm.GetResourceInfo("M_NewPropertyFileErrorReason") & strResult
                End If
            Catch ex As Exception
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_NewPropertyFileErrorReason") & ex.Message

            End Try

        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Changes an existing property's name, type, length, default, attr, null flag, display index,
    ''' group and unique flag, then spreads the change. Part subclasses and IntegratedPdm are
    ''' updated for 'part', and folder subclasses for 'ProductFolder'. Column sizes, grid tables and
    ''' report field names are updated for types other than 'prd', and order and rights names for
    ''' parts and part relations. The prop id itself never changes. Returns an empty string on
    ''' success or a localized message.
    ''' </summary>
    Public Shared Function UpdateAttr(ByVal classType As String, ByVal classId As String, ByVal propId As String, ByVal propName As String, ByVal propAttr As Integer, ByVal propType As String, ByVal propLength As Integer, ByVal defaultValue As String, ByVal propNull As Integer, ByVal displayIndex As Integer, ByVal propIsOnly As Integer, Optional ByVal propGrid As String = "", Optional ByVal propGroup As String = "") As String
        Dim classDef As ClassDef
        Dim m_Rd As BaseDataReader
        Dim sTable As String, sSql As String, sSubSql As String
        Dim strResult As String

        ' Only the display name is checked, excluding the property being edited, so keeping the
        ' same name passes.
        sSql = "select class from classprops where upper(class)='" & UCase(classId) & "' and  upper(name)='" & UCase(propName) & "' and prop <> '" & propId & "'"
        m_Rd = New BaseDataReader(sSql)
        If m_Rd.HasRows Then
            m_Rd.Close()
            strResult = ResourceComm.GetResourceInfo("M_PropertyNameHadExistInputNewNameThenSave")
            Return strResult
        Else
            m_Rd.Close()
            classDef = New ClassDef

            classDef.DbSelect(" where id='" & classId & "'", CType(0, BaseDataSet.SelectType))
            sTable = classDef.PropTable


            Try
                AccessDatabase.StartTransTasks()

                ' Rewrites the editable columns of the property row; gridname is not among them,
                ' so a grid property keeps its grid table name.
                sSql = "update  classprops set name='" & propName & "',datatype='" & propType & "', length=" & propLength & _
                        ", defaultvalue='" & defaultValue & "', attr=" & propAttr & _
                        ", pdmnull=" & propNull & ",dispindex = " & displayIndex & _
                        ",attrgroup='" & propGroup & "',IsOnly=" & propIsOnly & " where class='" & classId & "' and prop='" & propId & "'"

                AccessDatabase.ExecuteNonQuery(sSql)
                '零件要更新子类属性
                If classType = "part" Then
                    ' Subclass rows receive the same values except IsOnly, so unique flags stay
                    ' per subclass. The loop covers ColPartType columns 0 to UBound-1, as in
                    ' CreateDocType.
                    Dim ColPartType(,) As String

                    ColPartType = Define.g_PartTypeProcess.ColPartType
                    Dim nIndex As Integer
                    If UBound(ColPartType, 2) > 0 Then
                        For nIndex = 0 To UBound(ColPartType, 2) - 1
                            sSql = "update  classprops set name='" & propName & "',datatype='" & propType & "', length=" & propLength & _
                                    ", defaultvalue='" & defaultValue & "', attr=" & propAttr & _
                                    ", pdmnull=" & propNull & ",dispindex = " & displayIndex & _
                                    ",attrgroup='" & propGroup & "' where class='" & ColPartType(0, nIndex) & "' and prop='" & propId & "'"
                            AccessDatabase.ExecuteNonQuery(sSql)
                        Next
                    End If

                    ' Only a varchar change resizes the IntegratedPdm column; any other type
                    ' change updates metadata alone.
                    If propType = "varchar" Then
                        Dim sSql2 As String = ""

                        sSql2 = "alter table IntegratedPdm  alter column  " & propId & " " & propType & "(" & propLength & ") "
                        AccessDatabase.ExecuteNonQuery(sSql2)

                    End If

                End If

                '同时更新子类
                If classType = "ProductFolder" Then
                    ' Folder subclasses are the classes named 'ProductFolder__' followed by a
                    ' foldertype id, so id 7 gives 'ProductFolder__7'; trim removes the padding
                    ' from str's text.
                    sSql = "update  classprops set name='" & propName & "',datatype='" & propType & "', length=" & propLength & _
                                    ", defaultvalue='" & defaultValue & "', attr=" & propAttr & _
                                    ", pdmnull=" & propNull & ",dispindex = " & displayIndex & _
                                    ",attrgroup='" & propGroup & "',IsOnly=" & propIsOnly & " where class in (select 'ProductFolder__'+trim(str(id)) from foldertype ) and prop='" & propId & "'"

                    AccessDatabase.ExecuteNonQuery(sSql)
                End If

                ' For non-product classes, only a varchar change alters the physical column,
                ' setting it to the new length. A grid property's column is also altered in its
                ' grid table. The non-'sql' database type uses 'modify' instead of 'alter column'.
                If classType <> "prd" Then
                    If AccessDatabase.DatabaseType = "sql" Then
                        sSubSql = " alter column "
                    Else
                        sSubSql = " modify "
                    End If
                    If propType = "varchar" Then
                        sSql = "alter table " & sTable & sSubSql & propId & " " & propType & "(" & _
                        propLength & ") "
                        AccessDatabase.ExecuteNonQuery(sSql)

                    End If
                    If (propAttr = 512) And (propGrid <> "") Then
                        sSql = "alter table " & classId & propGrid & sSubSql & propId & " " & propType & "(" & _
                        propLength & ") "
                        AccessDatabase.ExecuteNonQuery(sSql)

                    End If
                    ' Report fields refer to properties as 'CLASSID.PROPID', and their displayed
                    ' fieldname follows the new property name.
                    sSql = "update reportfield set fieldname='" & propName & "' where upper(fieldorgid)='" & _
                            UCase(classId) & "." & UCase(propId) & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                End If


                If classType = "part" Then
                    sSql = "update FenmeNoPropOrder set pdmpropname='" & propName & "' where pdmtypeid='partrevision' and upper(pdmpropid)='" & UCase(propId) & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    ' Part rights rows carry the display name as partproname; every row with this
                    ' prop id is renamed, whatever its pdmtype.
                    sSql = "update partproright set partproname='" & propName & "' where upper(partproid)='" & UCase(propId) & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)
                End If


                If classType = "ass" And classId = "parttopart" Then
                    sSql = "update FenmeNoPropOrder set pdmpropname='" & propName & "' where pdmtypeid='parttopart' and upper(pdmpropid)='" & UCase(propId) & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                End If

                strResult = AccessDatabase.ExecuteTransTasks
                If strResult <> "" Then
                    strResult = ResourceComm.GetResourceInfo("M_ChangePropertyErrorReason") & strResult
                End If
            Catch ex As Exception
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_ChangePropertyErrorReason") & ex.Message

            End Try
        End If

        Return strResult
    End Function

    ''' <summary>
    ''' Sets one property's display index. It repeats the change for every part subclass when
    ''' classId is exactly 'PartRevision', or for every folder subclass when it is exactly
    ''' 'ProductFolder'. These two comparisons are case-sensitive, while the class match inside the
    ''' SQL is not.
    ''' </summary>
    Public Shared Function UpdateAttrDispindex(ByVal classId As String, ByVal propId As String, ByVal dispIndex As Integer) As String

        Dim sSql As String
        Dim ColPartType(,) As String
        Dim nIndex As Integer
        Try
            sSql = "update classprops set dispindex=" & dispIndex & " where upper(class)='" & UCase(classId) & "' and upper(prop)='" & UCase(propId) & "'"

            AccessDatabase.ExecuteNonQuery(sSql)

            If classId = "PartRevision" Then
                ColPartType = Define.g_PartTypeProcess.ColPartType
                If UBound(ColPartType, 2) > 0 Then
                    For nIndex = 0 To UBound(ColPartType, 2) - 1

                        sSql = "update classprops set dispindex=" & dispIndex & " where upper(class)='" & UCase(ColPartType(0, nIndex)) & "' and upper(prop)='" & UCase(propId) & "'"

                        AccessDatabase.ExecuteNonQuery(sSql)
                    Next
                End If
            ElseIf classId = "ProductFolder" Then
                sSql = "update classprops set dispindex=" & dispIndex & " where class in (select 'ProductFolder__'+trim(str(id)) from foldertype ) and upper(prop)='" & UCase(propId) & "'"

                AccessDatabase.ExecuteNonQuery(sSql)
            End If


            UpdateAttrDispindex = ""
        Catch ex As Exception
            UpdateAttrDispindex = ResourceComm.GetResourceInfo("M_UpdatePropertyOrderErrorReason") & ex.Message

        End Try
    End Function

    '批量设置属性序号
    Public Shared Function BatchUpdateAttrDispindex(ByVal classId As String, ByVal oldDisplayIndex As Integer, ByVal newDisplayIndex As Integer) As String

        ' Shifts the display indexes between the old and new positions so that the moved
        ' property's neighbours close the gap. Moving from 5 to 2 adds 1 to indexes 2, 3 and 4;
        ' moving from 2 to 5 subtracts 1 from 3, 4 and 5. The moved row lies outside both ranges
        ' and is set separately, for example with UpdateAttrDispindex. When old equals new, the
        ' second branch matches no rows.
        Dim sSql As String
        Dim ColPartType(,) As String
        Dim nIndex As Integer
        Try
            If oldDisplayIndex > newDisplayIndex Then
                sSql = "update classprops set dispindex = dispindex + 1 where upper(class)='" & UCase(classId) & "' and dispindex >='" & newDisplayIndex & "' and dispindex<'" & oldDisplayIndex & "'"
            Else
                sSql = "update classprops set dispindex = dispindex - 1 where upper(class)='" & UCase(classId) & "' and dispindex >'" & oldDisplayIndex & "' and dispindex<='" & newDisplayIndex & "'"

            End If

            AccessDatabase.ExecuteNonQuery(sSql)

            ' Part subclasses and folder subclasses receive the same shift, as in
            ' UpdateAttrDispindex.
            If classId = "PartRevision" Then
                ColPartType = Define.g_PartTypeProcess.ColPartType
                If UBound(ColPartType, 2) > 0 Then
                    For nIndex = 0 To UBound(ColPartType, 2) - 1
                        If oldDisplayIndex > newDisplayIndex Then
                            sSql = "update classprops set dispindex = dispindex + 1 where upper(class)='" & UCase(ColPartType(0, nIndex)) & "' and dispindex >='" & newDisplayIndex & "' and dispindex<'" & oldDisplayIndex & "'"
                        Else
                            sSql = "update classprops set dispindex = dispindex - 1 where upper(class)='" & UCase(ColPartType(0, nIndex)) & "' and dispindex >'" & oldDisplayIndex & "' and dispindex<='" & newDisplayIndex & "'"

                        End If
                        AccessDatabase.ExecuteNonQuery(sSql)
                    Next
                End If
            End If

            If classId = "ProductFolder" Then

                If oldDisplayIndex > newDisplayIndex Then
                    sSql = "update classprops set dispindex = dispindex + 1 where class in (select 'ProductFolder__'+trim(str(id)) from foldertype ) and dispindex >='" & newDisplayIndex & "' and dispindex<'" & oldDisplayIndex & "'"
                Else
                    sSql = "update classprops set dispindex = dispindex - 1 where class in (select 'ProductFolder__'+trim(str(id)) from foldertype ) and dispindex >'" & oldDisplayIndex & "' and dispindex<='" & newDisplayIndex & "'"

                End If
                AccessDatabase.ExecuteNonQuery(sSql)
            End If

            BatchUpdateAttrDispindex = ""
        Catch ex As Exception
            BatchUpdateAttrDispindex = ResourceComm.GetResourceInfo("M_UpdatePropertyOrderErrorReason") & ex.Message

        End Try
    End Function

    ''' <summary>
    ''' Deletes a property row and its association mappings, then removes physical columns and
    ''' related rows according to classType. 'doc' and 'ass' drop the column from the class table;
    ''' 'part' drops it from partrevision and IntegratedPdm and removes the subclass rows. 'prj' and
    ''' 'tsk' drop it from the projects and tasks tables, 'tech' drops it from the class table only
    ''' when technics are enabled, and 'ProductFolder' drops it from prdfolder and removes the
    ''' subclass rows. On failure it returns the error prefix followed by the exception message.
    ''' </summary>
    Public Shared Function DeleteAttr(ByVal classType As String, ByVal classId As String, ByVal propId As String, Optional ByVal propGrid As String = "") As String
        Dim sSql As String, sSql1 As String
        Dim m_RdCopy As BaseDataReader
        Try
            sSql = "delete from classprops where class='" & classId & "' and upper(prop)='" & UCase(propId) & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            ' Association mappings are removed for every association that has the class on either
            ' side, matched on the left-side prop column.
            sSql1 = "delete from FenmeNoAssociateProp  where pdmassid in (select pdmassid from FenmeNoAssociate where pdmlclass='" & classId & "' or  pdmrclass='" & classId & "') and pdmlclassprop='" & propId & "'"
            AccessDatabase.ExecuteNonQuery(sSql1)
            Select Case classType
                Case "doc"
                    sSql = "alter table " & classId & " drop column " & propId
                    AccessDatabase.ExecuteNonQuery(sSql)
                    If propGrid <> "" Then
                        '如果该表建为网格表，则该表也要清空，如果总字段只剩2个，则删除该表
                        sSql = "select * from " & classId & propGrid
                        ' A grid table holds oid plus one column per grid property. FieldCount 2
                        ' means this property is the last one, so the whole table is dropped
                        ' instead of being left with only oid.
                        m_RdCopy = New BaseDataReader(sSql)
                        If m_RdCopy.FieldCount = 2 Then
                            sSql = "drop table " & classId & propGrid
                        Else
                            sSql = "alter table " & classId & propGrid & " drop column " & propId
                        End If

                        m_RdCopy.Close()
                        AccessDatabase.ExecuteNonQuery(sSql)
                    End If
                    ' Removes dictionary rows of type '11' that name this prop; the part branch
                    ' removes types '2' and '3' instead.
                    sSql = "delete from newdictionary where sysname='" & propId & "' and type='11'"

                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "delete from PartProRight where partproid='" & propId & "' and pdmtype='" & classId & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                Case "part"
                    Dim ColPartType(,) As String
                    Dim nIndex As Integer

                    ColPartType = Define.g_PartTypeProcess.ColPartType
                    ' Subclass rows are removed for ColPartType columns 0 to UBound-1. With UBound
                    ' 0 the loop simply does not run.
                    For nIndex = 0 To UBound(ColPartType, 2) - 1
                        sSql = "delete from classprops where class='" & ColPartType(0, nIndex) & "' and upper(prop)='" & UCase(propId) & "'"
                        AccessDatabase.ExecuteNonQuery(sSql)
                    Next

                    sSql = "alter table IntegratedPdm drop column " & propId
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "alter table partrevision drop column " & propId
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "delete from newdictionary where sysname='" & propId & "' and type='2'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "delete from FenmeNoPropOrder where pdmpropid='" & propId & "' and pdmtypeid='partrevision'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "delete from PartProRight where partproid='" & propId & "' and pdmtype='part'"
                    AccessDatabase.ExecuteNonQuery(sSql)
                    sSql = "delete from newdictionary where sysname='" & propId & "' and (type='2' or type='3')"

                    AccessDatabase.ExecuteNonQuery(sSql)

                Case "ass"

                    sSql = "alter table " & classId & " drop column " & propId
                    AccessDatabase.ExecuteNonQuery(sSql)


                    ' Relation properties also have order entries under 'parttopart'; their rights
                    ' rows are filtered with pdmtype 'part', the same filter the part branch uses.
                    sSql = "delete from FenmeNoPropOrder where pdmpropid='" & propId & "' and pdmtypeid='parttopart'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "delete from PartProRight where partproid='" & propId & "' and pdmtype='part'"
                    AccessDatabase.ExecuteNonQuery(sSql)


                Case "prj"

                    sSql = "alter table projects drop column " & propId

                    AccessDatabase.ExecuteNonQuery(sSql)

                Case "tsk"

                    sSql = "alter table tasks drop column " & propId

                    AccessDatabase.ExecuteNonQuery(sSql)
                Case "tech"

                    ' With technics disabled, the function exits here without dropping the column.
                    If g_FunctionConfig.HasTechnics = False Then Exit Function

                    sSql = "alter table " & classId & " drop column " & propId

                    AccessDatabase.ExecuteNonQuery(sSql)

                Case "ProductFolder"

                    ' Removes the property from every folder subclass, named 'ProductFolder__'
                    ' plus a foldertype id, before dropping the prdfolder column.
                    sSql = "delete from classprops where class in (select 'ProductFolder__'+trim(str(id)) from foldertype ) and upper(prop)='" & UCase(propId) & "'"
                    AccessDatabase.ExecuteNonQuery(sSql)

                    sSql = "alter table prdfolder drop column " & propId

                    AccessDatabase.ExecuteNonQuery(sSql)

            End Select

        Catch ex As Exception
            DeleteAttr = ResourceComm.GetResourceInfo("M_DelPropertyErrorReason") & ex.Message

        End Try
    End Function

    ''' <summary>
    ''' Replaces the dictionary entries stored under modType with arrPDMDict. It can first upload a
    ''' template file and can point a document type's template at its id plus '__template'. A failed
    ''' upload returns before any database change, and a Nothing array only clears the existing
    ''' entries.
    ''' </summary>
    Public Shared Function UpdatePDMDict(ByVal modType As String, ByVal arrPDMDict() As pdmDict, Optional ByVal modFile As String = "", Optional ByVal fileName As String = "", Optional ByVal docTypeId As String = "") As String
        Dim n As Integer
        Dim sSql As String
        Dim strResult As String
        If modFile <> "" Then

            Dim bResult As Boolean = BRL.Document.DocCommFunc.UpLoadFile(modFile, fileName, "1111", "")
            If bResult = False Then
                strResult = ResourceComm.GetResourceInfo("M_ModLoadFailure")
                Return strResult
            End If
        End If

        Try
            AccessDatabase.StartTransTasks()

            sSql = "delete from newdictionary where doctype='" & modType & "'"
            AccessDatabase.ExecuteNonQuery(sSql)

            If Not arrPDMDict Is Nothing Then
                For n = 0 To arrPDMDict.Length - 1

                    ' Each entry stores customerName as username and systemName as sysname, and
                    ' takes its doctype from its own dictOid.
                    sSql = "insert into newdictionary ([username],[sysname],[doctype],[type]) values('" & arrPDMDict(n).customerName & "','" & arrPDMDict(n).systemName & "','" & arrPDMDict(n).dictOid & "','" & arrPDMDict(n).type & "')"
                    AccessDatabase.ExecuteNonQuery(sSql)
                Next
            End If
            If docTypeId <> "" Then
                ' docTypeId 'DWG' gives template 'DWG__template'; DeletePDMDict sets the field
                ' back to 'none', the value CreateDocType stores initially.
                sSql = "update pdmdoctype set template='" & docTypeId & "__template' where oid='" & docTypeId & "'"
                AccessDatabase.ExecuteNonQuery(sSql)
            End If

            strResult = AccessDatabase.ExecuteTransTasks
            If strResult <> "" Then
                strResult = ResourceComm.GetResourceInfo("M_UpdateModErrorReason") & strResult
            End If


        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            strResult = ResourceComm.GetResourceInfo("M_UpdateModErrorReason") & ex.Message
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Creates a dictionary template. It refuses a modType that is already present, uploads modFile
    ''' as fileName, then inserts the entries. The upload runs after StartTransTasks, and a failed
    ''' upload cancels the batch before returning.
    ''' </summary>
    Public Shared Function CreatePDMDict(ByVal modType As String, ByVal arrPDMDict() As pdmDict, ByVal modFile As String, ByVal fileName As String) As String
        Dim sm As BaseDataReader
        Dim n As Integer
        Dim sSql As String
        Dim strResult As String
        sSql = "select doctype from newdictionary where doctype='" & modType & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            sm.Close()
            strResult = ResourceComm.GetResourceInfo("M_ModNameHadExistReenter")
            Return strResult
        Else
            sm.Close()
        End If

        Try
            AccessDatabase.StartTransTasks()

            Dim bResult As Boolean = BRL.Document.DocCommFunc.UpLoadFile(modFile, fileName, "1111", "")
            If bResult = False Then
                AccessDatabase.CancelTransTasks()
                strResult = ResourceComm.GetResourceInfo("M_ModLoadFailure")
                Return strResult
            End If


            '点传输的时候没有字典资料（原来的逻辑是如果要导入的文件和现有的文件重名，则要先删除该字典资料所有记录，要重新核对）
            If Not arrPDMDict Is Nothing Then
                For n = 0 To arrPDMDict.Length - 1

                    sSql = "insert into newdictionary ([username],[sysname],[doctype],[type]) values('" & arrPDMDict(n).customerName & "','" & arrPDMDict(n).systemName & "','" & arrPDMDict(n).dictOid & "','" & arrPDMDict(n).type & "')"

                    AccessDatabase.ExecuteNonQuery(sSql)
                Next
            End If

            strResult = AccessDatabase.ExecuteTransTasks
            If strResult <> "" Then
                strResult = ResourceComm.GetResourceInfo("M_NewModErrorReason") & strResult
            End If
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            strResult = ResourceComm.GetResourceInfo("M_NewModErrorReason") & ex.Message

        End Try
        Return strResult
    End Function

    ''' <summary>
    ''' Removes a dictionary template's binaryfiles row, matched by filename and revision; version
    ''' defaults to the same '1111' literal that the upload calls pass. It also deletes its
    ''' dictionary entries whose type is in the list type, and optionally resets the document type's
    ''' template to 'none'. type is placed inside 'in (...)', so it is a comma list of quoted values
    ''' such as '2','3'.
    ''' </summary>
    Public Shared Function DeletePDMDict(ByVal fileName As String, ByVal modType As String, ByVal type As String, Optional ByVal version As String = "1111", Optional ByVal docTypeId As String = "") As String
        Dim sSql As String
        Try
            AccessDatabase.StartTransTasks()
            '先删除模板字典文件绑定表记录，物理删除由后台程序完成
            sSql = "delete from binaryfiles where filename='" & fileName & "' and docrevision='" & version & "'"
            AccessDatabase.ExecuteNonQuery(sSql)
            sSql = "delete from newdictionary where doctype='" & modType & "' and type in (" & type & ")"
            AccessDatabase.ExecuteNonQuery(sSql)
            If docTypeId <> "" Then
                sSql = "update pdmdoctype set template='none' where oid='" & docTypeId & "'"
                AccessDatabase.ExecuteNonQuery(sSql)

            End If
            DeletePDMDict = AccessDatabase.ExecuteTransTasks()
            If DeletePDMDict <> "" Then
                DeletePDMDict = ResourceComm.GetResourceInfo("M_DelModErrorReason") & DeletePDMDict
            End If
        Catch ex As Exception
            AccessDatabase.CancelTransTasks()
            DeletePDMDict = ResourceComm.GetResourceInfo("M_DelModErrorReason") & ex.Message
        End Try
    End Function

    Public Shared Function IsExistsDictionarySetting(ByVal propId As String, ByVal docType As String, ByVal propType As String) As Boolean
        Dim sSql As String
        Dim sm As BaseDataReader
        sSql = "select username from newdictionary where doctype ='@" & docType & "@' and sysname = '" & propId & _
           "' and type = '" & propType & "'"
        sm = New BaseDataReader(sSql)
        If sm.HasRows Then
            IsExistsDictionarySetting = True
        Else
            IsExistsDictionarySetting = False
        End If
        sm.Close()
    End Function

    ''' <summary>
    ''' Maps a property attr value to the label of its input control. The tests run in order and the
    ''' first match wins: exact 256, then bits 128, 4096, 8192, 16384, 512 and 1024, then exact
    ''' 2001, then bits 32768 and 65536, and otherwise a text box. For example, 640 (512 + 128)
    ''' yields the drop-down label because 128 is tested before 512. 257 falls through to the final
    ''' text box branch.
    ''' </summary>
    Public Shared Function GetAttributeControl(ByVal attrValue As Integer) As String
        Dim strValue As String
        strValue = ""

        If attrValue = 256 Then
            strValue = ResourceComm.GetResourceInfo("M_txtFram")
        ElseIf (attrValue And 128) = 128 Then
            strValue = ResourceComm.GetResourceInfo("M_drselect")
        ElseIf (attrValue And 4096) = 4096 Then  '前缀文本框
            strValue = ResourceComm.GetResourceInfo("M_txtFram")
        ElseIf (attrValue And 8192) = 8192 Then  '后缀选择日期
            strValue = ResourceComm.GetResourceInfo("M_seleCalen")
        ElseIf (attrValue And 16384) = 16384 Then  '选择框
            strValue = ResourceComm.GetResourceInfo("M_seleFram")
        ElseIf (attrValue And 512) = 512 Then  '网格
            strValue = ResourceComm.GetResourceInfo("M_grid")
        ElseIf (attrValue And 1024) = 1024 Then
            strValue = ResourceComm.GetResourceInfo("M_resourContr")
        ElseIf attrValue = 2001 Then  '分类属性关系
            ' Yields an empty string when technics are disabled.
            If g_FunctionConfig.HasTechnics Then
                strValue = ResourceComm.GetResourceInfo("M_classProRel")
            End If
        ElseIf (attrValue And 32768) = 32768 Then
            ' These two labels are literal text rather than resource lookups.
            strValue = "下拉多选"
        ElseIf (attrValue And 65536) = 65536 Then  '分类下拉多选
            strValue = "分类下拉多选"
        Else

            strValue = ResourceComm.GetResourceInfo("M_txtFram")
        End If

        GetAttributeControl = strValue

    End Function

    ''' <summary>
    ''' Reads every TiFP_Template row into a Collection of two-item Collections, with the name at
    ''' index 1 and the contents at index 2, the same shape SavePolicy reads back.
    ''' </summary>
    Public Shared Function GetPolicy() As Collection
        Dim tiFPCollection As New Collection
        Try
            Dim sSql As String = "select name,contents from TiFP_Template"
            Dim tiFPPolicyRd As BaseDataReader = New BaseDataReader(sSql)
            While tiFPPolicyRd.Read
                Dim policyCollection As New Collection
                policyCollection.Add(CStr(tiFPPolicyRd("name")), Nothing, Nothing, Nothing)
                policyCollection.Add(CStr(tiFPPolicyRd("contents")), Nothing, Nothing, Nothing)
                tiFPCollection.Add(policyCollection, Nothing, Nothing, Nothing)
            End While
            tiFPPolicyRd.Close()
        Catch ex As Exception
            Throw ex
        End Try
        Return tiFPCollection
    End Function

    ''' <summary>
    ''' Deletes all policies outside any transaction. SavePolicy only inserts, so replacing the
    ''' stored set means calling this first.
    ''' </summary>
    Public Shared Sub DeleteAllPolicy()
        Dim sSql As String = "delete from TiFP_Template"
        AccessDatabase.ExecuteNonQuery(sSql)
    End Sub

    ''' <summary>
    ''' Inserts each policy in one global transaction, rolling back all of them and rethrowing when
    ''' any insert fails. The transaction starts before the Try, so a failure to start it propagates
    ''' without a rollback.
    ''' </summary>
    Public Shared Sub SavePolicy(ByVal policyCollection As Collection)
        AccessDatabase.StartGlobalTransaction()
        Dim sSql As String
        Try
            Dim policy As Collection
            For Each policy In policyCollection
                ' Items are read by 1-based index: 1 is the name and 2 is the contents.
                sSql = "insert into TiFP_Template(name,contents) values('" & CStr(policy.Item(1)) & "','" & CStr(policy.Item(2)) & "')"
                AccessDatabase.ExecuteNonQuery(sSql)
            Next
            AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Throw ex
        End Try
    End Sub

    Public Shared Sub DeleteAllProcess()
        Dim sSql As String = "delete from TiFP_Process"
        AccessDatabase.ExecuteNonQuery(sSql)
    End Sub

    ''' <summary>
    ''' Uses the same transaction pattern as SavePolicy. Every item of processCollection must be a
    ''' String, because For Each assigns each item to processName.
    ''' </summary>
    Public Shared Sub SaveProcess(ByVal processCollection As Collection)
        AccessDatabase.StartGlobalTransaction()
        Dim sSql As String
        Try
            Dim processName As String
            For Each processName In processCollection
                sSql = "insert into TiFP_Process(name) values('" & processName & "')"
                AccessDatabase.ExecuteNonQuery(sSql)
            Next
            AccessDatabase.CommitGlobalTransaction()
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Returns the process names as strings, in the order the reader yields them.
    ''' </summary>
    Public Shared Function GetProcess() As Collection
        Dim processCollection As New Collection
        Try
            Dim sSql As String = "select name from TiFP_Process"
            Dim tiFPProcessRd As BaseDataReader = New BaseDataReader(sSql)
            While tiFPProcessRd.Read
                processCollection.Add(CStr(tiFPProcessRd("name")), Nothing, Nothing, Nothing)
            End While
            tiFPProcessRd.Close()
        Catch ex As Exception
            Throw ex
        End Try
        Return processCollection
    End Function

    ''' <summary>
    ''' Joins the names with no separator, so 'A' and 'B' give 'AB'; the loop starts at 1 because
    ''' Collection indexes are 1-based.
    ''' </summary>
    Public Shared Function GetProcessString() As String
        Dim processString As String = ""
        Dim processCollection As Collection = GetProcess()
        Dim i As Integer
        For i = 1 To processCollection.Count
            processString += CStr(processCollection.Item(i))
        Next
        Return processString
    End Function

End Class
