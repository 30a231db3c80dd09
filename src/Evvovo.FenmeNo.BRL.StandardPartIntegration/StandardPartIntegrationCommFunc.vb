' Wraps the part-library catalog table and the pdmstandard link table behind shared helpers that
' build SQL text and run it through the data-layer recordset classes or AccessDatabase. Every
' value from a caller passes through SqlText before it is placed in a quoted literal. Most queries
' also filter on IntegrationCommFunc.SoftUseStyle.Soft, so one database can hold catalogs and
' parts for several CAD software types. Catalog names double as part types: ModifyCatalog renames
' both together so pdmstandard.parttype keeps pointing at an existing subcatalog.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.StandardPartIntegration
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Public Class StandardPartIntegrationCommFunc

    ''' <summary>
    ''' Doubles each single quote so a value such as O'Ring becomes O''Ring and stays one literal
    ''' inside the quoted SQL strings built below.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Collects the subcatalog names under one catalog for the current software type, in recordset
    ''' order; returns an empty collection when nothing matches.
    ''' </summary>
    Public Shared Function GetCatalog(ByVal pdmcatalog As String) As Collection
        Dim tipdmstandardcatalog As New FenmeNoStandardCatalog
        Dim col As New Collection
        tipdmstandardcatalog.DbSelect("where pdmsoftwaretype='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and pdmcatalog='" & SqlText(pdmcatalog) & "'")
        While Not tipdmstandardcatalog.EOF
            col.Add(tipdmstandardcatalog.PdmSubcatalog)
            tipdmstandardcatalog.MoveNext()
        End While
        Return col
    End Function

    Public Shared Function GetSPIData(Optional ByVal partType As String = "", Optional ByVal partId As String = "") As BaseDataSet
        Dim str As String
        ' Picks one of three filters on p.id: empty means every part of the type with attr '0', a
        ' trailing asterisk means prefix match, anything else means exact id.
        If partId = "" Then
            str = "select s.instancename, v.*, p.* from " & _
                        " pmaster as p, partrevision as v, " & _
                        " pdmstandard as s where (p.id=v.id) and (s.partId=p.id) and s.parttype LIKE '" & SqlText(partType) & "' and s.softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and p.attr='0'"
        ElseIf Microsoft.VisualBasic.Right(partId, 1) = "*" Then
            ' Strips the asterisk so "AB*" becomes "AB", which the query turns into p.id like
            ' 'AB%'; this branch does not add the attr filter.
            partId = Microsoft.VisualBasic.Left(partId, Microsoft.VisualBasic.Len(partId) - 1)
            str = "select s.instancename, v.*, p.* from " & _
                    " pmaster as p, partrevision as v, " & _
                    " pdmstandard as s where (p.id=v.id) and (s.partId=p.id) and s.parttype LIKE '" & SqlText(partType) & "' and s.softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and p.id like '" & SqlText(partId) & "%'"
        Else
            str = "select s.instancename, v.*, p.* from " & _
                    " pmaster as p, partrevision as v, " & _
                    " pdmstandard as s where (p.id=v.id) and (s.partId=p.id) and s.parttype LIKE '" & SqlText(partType) & "' and s.softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and p.id='" & SqlText(partId) & "'"
        End If
        Dim Data As New BaseDataSet("part")
        Data.DbSelectFullSql(str)
        Return Data
    End Function

    ''' <summary>
    ''' Looks only at the current software type; the result stays at its default False when no row
    ''' matches.
    ''' </summary>
    Public Shared Function IsExist(ByVal pdmsubcatalog As String) As Boolean
        Dim tipdmstandardcatalog As New FenmeNoStandardCatalog
        tipdmstandardcatalog.DbSelect("where pdmsoftwaretype='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and pdmsubcatalog='" & SqlText(pdmsubcatalog) & "'")
        If tipdmstandardcatalog.RecordCount > 0 Then IsExist = True
    End Function

    Public Shared Function SaveCatalogData(ByVal pdmcatalog As String, ByVal pdmsubcatalog As String) As Integer
        Dim tipdmstandardcatalog As New FenmeNoStandardCatalog
        Try
            With tipdmstandardcatalog
                ' A condition that is never true opens an empty recordset with the table's
                ' columns, so AddNew can start a fresh row without loading existing ones.
                .DbSelect("WHERE 1=2")
                .AddNew()
                .PdmCatalog = pdmcatalog
                .PdmSubcatalog = pdmsubcatalog
                .PdmSoftwaretype = IntegrationCommFunc.SoftUseStyle.Soft
                .PdmRemark = ""
                .Update()
            End With
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Unlike IsExist, this matches the catalog name across all software types.
    ''' </summary>
    Public Shared Function HasCatalog(ByVal pdmcatalog As String) As Boolean
        Dim tipdmstandardcatalog As New FenmeNoStandardCatalog
        tipdmstandardcatalog.DbSelect("where pdmcatalog ='" & SqlText(pdmcatalog) & "'")
        If tipdmstandardcatalog.RecordCount > 0 Then HasCatalog = True
    End Function

    Public Shared Function HasPart(ByVal parttype As String) As Boolean
        Dim pdmstandard As New PdmStandard
        ' Trims the type first, so " Bolt " and "Bolt" find the same rows.
        pdmstandard.DbSelect("where parttype='" & SqlText(Trim(parttype)) & "'")
        If pdmstandard.RecordCount > 0 Then HasPart = True
    End Function

    Public Shared Sub DeleteCatalog(ByVal pdmsubcatalog As String)
        Dim str As String = "delete from FenmeNoStandardCatalog where pdmsubcatalog='" & SqlText(pdmsubcatalog) & "' and pdmsoftwaretype='" & IntegrationCommFunc.SoftUseStyle.Soft & "'"
        AccessDatabase.ExecuteNonQuery(str)
    End Sub

    ''' <summary>
    ''' Removes the part master, its revision rows and its link row in that order; only the
    ''' pdmstandard delete is limited to the current software type.
    ''' </summary>
    Public Shared Sub DeletePart(ByVal partId As String)
        Dim str As String = "delete from pmaster where id ='" & SqlText(partId) & "'"
        AccessDatabase.ExecuteNonQuery(str)
        str = "delete from partrevision where id ='" & SqlText(partId) & "'"
        AccessDatabase.ExecuteNonQuery(str)
        str = "delete from pdmstandard where partId ='" & SqlText(partId) & "' and softwarename = '" & IntegrationCommFunc.SoftUseStyle.Soft & "'"
        AccessDatabase.ExecuteNonQuery(str)
    End Sub

    Public Shared Sub ModifyCatalog(ByVal pdmsubcatalog As String, ByVal oldPdmsubcatalog As String)
        Dim str As String
        ' First renames the subcatalog itself.
        str = "update FenmeNoStandardCatalog set pdmsubcatalog='" & SqlText(pdmsubcatalog) & "' where pdmsubcatalog='" & SqlText(oldPdmsubcatalog) & "' and pdmsoftwaretype='" & IntegrationCommFunc.SoftUseStyle.Soft & "'"
        AccessDatabase.ExecuteNonQuery(str)
        ' Then repoints child rows whose parent catalog had the old name, so entries nested under
        ' the renamed one keep their parent.
        str = "update FenmeNoStandardCatalog set pdmcatalog='" & SqlText(pdmsubcatalog) & "' where pdmcatalog='" & SqlText(oldPdmsubcatalog) & "' and pdmsoftwaretype='" & IntegrationCommFunc.SoftUseStyle.Soft & "'"
        AccessDatabase.ExecuteNonQuery(str)
        ' Finally moves parts filed under the old name, keeping parttype equal to a subcatalog
        ' that still exists.
        str = "update pdmstandard set parttype='" & SqlText(pdmsubcatalog) & "' where parttype='" & SqlText(oldPdmsubcatalog) & "' and softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "'"
        AccessDatabase.ExecuteNonQuery(str)
    End Sub

    Public Shared Sub UpdatePdmStandardPartType(ByVal partId As String, ByVal partType As String)
        Try
            Dim pdmstandard As New PdmStandard
            pdmstandard.DbSelect("where partId='" & SqlText(partId) & "' and softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "'")
            ' Changes only the current record, the first row the select returned, when several
            ' rows match.
            If pdmstandard.RecordCount > 0 Then
                pdmstandard.PartType = partType
                pdmstandard.Update()
            End If
        Catch ex As System.Exception
            Throw ex
        End Try
    End Sub

    ''' <summary>
    ''' Flattens every matching row into one collection in column order, so two linked documents
    ''' give docid1, doctype1, docid2, doctype2.
    ''' </summary>
    Public Shared Function GetDocID(ByVal partId As String) As Collection
        Dim col As New Collection
        Dim str As String = "select s.docid, p.doctype from pdmstandard as s,pdmdocmaster as p where s.docid=p.oid and s.softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "' and s.partId='" & SqlText(partId) & "'"
        Dim rs As New BaseDataReader(str)
        If Not rs.HasRows Then
            rs.Close()
            Return col
        End If
        Do While rs.Read()
            Dim i As Integer
            For i = 0 To rs.FieldCount - 1
                col.Add(Trim(CStr(rs(i))))
            Next
        Loop
        rs.Close()
        Return col
    End Function

    ''' <summary>
    ''' Returns an empty string when the stored document id equals docId ignoring case, for example
    ''' "Doc1" against "DOC1"; otherwise returns the stored id.
    ''' </summary>
    Public Shared Function IsChangedDocId(ByVal partId As String, ByVal docId As String) As String
        Dim pdmstandard As New PdmStandard
        Dim tempDocId As String
        pdmstandard.DbSelect("where partId = '" & SqlText(partId) & "' and  softwarename = '" & IntegrationCommFunc.SoftUseStyle.Soft & "'")
        ' With no link row tempDocId stays Nothing, which LCase treats as empty, so an empty docId
        ' then returns an empty string and any other docId returns Nothing.
        If pdmstandard.RecordCount > 0 Then tempDocId = pdmstandard.DocID
        If LCase(tempDocId) = LCase(docId) Then
            IsChangedDocId = ""
        Else
            IsChangedDocId = tempDocId
        End If
    End Function

    ''' <summary>
    ''' Uses typeName as the software name instead of the current software type; returns True only
    ''' when a new row was written and False when the link already existed.
    ''' </summary>
    Public Shared Function InsertPart(ByVal typeName As String, ByVal partId As String, ByVal instanceName As String, ByVal catalog As String, ByVal docId As String) As Boolean
        Dim pdmstandard As New PdmStandard
        pdmstandard.DbSelect("where softwarename='" & SqlText(typeName) & "' and partId='" & SqlText(partId) & "'")
        If pdmstandard.RecordCount = 0 Then
            Try
                pdmstandard.AddNew()
                pdmstandard.SoftwareName = typeName
                pdmstandard.PartID = partId
                pdmstandard.InstanceName = instanceName
                pdmstandard.PartType = catalog
                pdmstandard.DocID = docId
                ' Stamps creation time and creator from the shared system state.
                pdmstandard.CreateTime = CDate(DelCommFunc.DatNow)
                pdmstandard.Creator = Define.g_PdmSystem.CurUser
                pdmstandard.Update()
            Catch ex As System.Exception
                Throw ex
            End Try
            InsertPart = True
        End If
    End Function

    ''' <summary>
    ''' Checks the link table first, so code 1 wins over code 2; code 3 means the id is found in
    ''' neither place.
    ''' </summary>
    Public Shared Function CheckPart(ByVal partId As String) As Integer
        Dim pdmstandard As New PdmStandard
        CheckPart = 0
        pdmstandard.DbSelect("where partId='" & SqlText(partId) & "' and softwarename='" & IntegrationCommFunc.SoftUseStyle.Soft & "'")
        If pdmstandard.RecordCount > 0 Then
            CheckPart = 1 '零件重复
        ElseIf Evvovo.FenmeNo.BRL.Part.PartCommFunc.CheckPartForExist(Trim(partId), 0, "", "") Then
            CheckPart = 2 'PDM中已经添加零件
        Else
            CheckPart = 3
        End If
        pdmstandard = Nothing
    End Function
End Class
