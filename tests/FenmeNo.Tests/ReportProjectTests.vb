' Exercises report building and task state changes against the shared seeded database. Each test
' inserts rows with raw SQL, calls a report or task method, then reads the result tables back to
' check them. The constructor sets the global current user and host. Report rows are keyed by
' these values, so the queries here filter on 'sa' and 'testhost'. The Collection attribute puts
' this class in one xUnit collection with the other PDM.mdb tests, so they run one after another
' rather than in parallel.
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Project
Imports Evvovo.FenmeNo.BRL.Report
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' BRL.Report BRLReport/ReportCommfunc and BRL.Project PDMTask on the seeded PDM.mdb.
''' </summary>
<Collection("PDM.mdb")>
Public Class ReportProjectTests

    ''' <summary>
    ''' xUnit makes a new instance for each test, so these globals are reset before every test, and
    ''' ClientConfig starts out fresh.
    ''' </summary>
    Public Sub New()
        Define.g_PdmSystem = New Evvovo.FenmeNo.DEL.SystemParameter.DELSystem With {.CurUser = "sa", .Host = "testhost"}
        Define.g_ClientConfig = New Evvovo.FenmeNo.DEL.SystemParameter.ClientConfig
    End Sub

    <Fact>
    Public Sub BomReportSumsQuantitiesOverTheLevelsWithOneRowPerPart()
        ' A has 2 B, B has 3 C: the report holds A, B and C once each, C counted 2*3.
        For Each p As String In {"RA", "RB", "RC"}
            ' Each part gets a master row and a revision-1 row; the structure links below refer to
            ' parts by id and that version.
            AccessDatabase.ExecuteNonQuery("insert into pmaster (id,name,attr) values ('" & p & "','" & p & "',0)")
            AccessDatabase.ExecuteNonQuery("insert into partrevision (id,version,name,status) values ('" & p & "',1,'" & p & "',1)")
        Next
        ' The number column carries the quantity: 2 RB per RA here and 3 RC per RB on the next
        ' line, so RC's total under RA is 2 × 3 = 6.
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('RA',1,'RB',1,2,1,0)")
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('RB',1,'RC',1,3,1,0)")
        ' An empty return string is taken as success; the rows it writes land in pdm_bom_report,
        ' keyed to the user and host set in the constructor.
        Assert.Equal("", New BRLReport().ExecPartReport("RA", "", "", True, 0, 99, False, False))
        Dim where As String = " from pdm_bom_report where pdm_report_user='sa' and pdm_report_host='testhost'"
        ' Three rows: one each for RA, RB and RC.
        Assert.Equal(3, CInt(AccessDatabase.ExecuteScalar("select count(*)" & where)))
        Assert.Equal(6.0, CDbl(AccessDatabase.ExecuteScalar("select pdm_report_sum" & where & " and pdm_report_subid='RC'")))
        ' Clearing by user alone removes these rows, as the count after it confirms.
        ReportCommfunc.DeleteReportData("sa")
        Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*)" & where)))
    End Sub

    <Fact>
    Public Sub CrossClassReportListsEachPartWithItsDrawing()
        ' XA has XB, each linked to a drawing; report XR on 零件 + 图纸 (跨类) as FrmReportView saves it
        For Each p As String In {"XA", "XB"}
            AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,class,attr,securitylevel,holder,EvvovoObjectId) values ('{p}','N{p}',0,0,4,'','{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,EvvovoObjectId,name,status,type,creater,createtime) values ('{p}',1,'{p}','N{p}',1,'通用零件','sa','2026-01-01 08:00:00')")
            AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater,EvvovoObjectId) values ('D{p}','D{p}','图纸',1,8,'',0,'{p}.dwg','sa','DWG-{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('D{p}',1,'D{p}','2024-01-01','sa','{p}.dwg',0,'8','DWG-{p}')")
            AccessDatabase.ExecuteNonQuery($"insert into parttodoc (PartID,partVersion,docID,DocVersion,typename,doccreater,docName,Viewtype) values ('{p}',1,'D{p}',1,'图纸','sa','D{p}',1)")
        Next
        AccessDatabase.ExecuteNonQuery("insert into parttopart (superid,superver,subid,subver,number,serial,viewtype) values ('XA',1,'XB',1,2,1,1)")
        ' Both class columns list two classes between star delimiters, naming the part revision
        ' and drawing classes together.
        AccessDatabase.ExecuteNonQuery("insert into reportdotinfo (oid,dotname,dotfilename,dotclassid,dotclassname,status,version) values ('XR','XR','','*partrevision*drawing*','*零件*图纸*',8,1)")
        ' Column 0 reads the part's object id from pmaster and column 1 reads the drawing's object
        ' id; these become the first two @@-separated values of each row checked below.
        AccessDatabase.ExecuteNonQuery("insert into reportfield (reportid,fieldname,fieldid,fieldorgid,classid) values ('XR','零件代号',0,'pmaster.EvvovoObjectId','partrevision'),('XR','图档代号',1,'drawing.EvvovoObjectId','drawing')")
        ' as FrmReportOutPut's preview calls it: the structure, the wizard's checks, the count, then each row
        Dim report As New BRLReport With {.CheckPsm = "0@@0@@0@@0"}
        ' One effect-time string is passed to both the structure build and the count, so both use
        ' the same point in time.
        Dim effect As String = Now.ToString()
        Assert.Equal("", report.ExecPartReport("XA", "", effect, False, 1, 10, False, False))
        Dim rows As Integer
        ' GetPartSum runs inside QuickReportOrgTests.AnsweringNo, and rows receives its count:
        ' two, one for each part.
        QuickReportOrgTests.AnsweringNo(Sub() rows = report.GetPartSum("XR", False, effect, 1, "", ""))
        Assert.Equal(2, rows)
        ' Each row is split on @@, and only its first two fields are rejoined before sorting, so
        ' the check holds whatever order the rows come back in and ignores any later columns.
        Assert.Equal({"XA@@DWG-XA", "XB@@DWG-XB"}, Enumerable.Range(0, rows).Select(Function(k) String.Join("@@", report.GetReportData(k).Split({"@@"}, StringSplitOptions.None).Take(2))).OrderBy(Function(s) s).ToArray())
    End Sub

    <Fact>
    Public Sub ExcelEndMarkerAddressGivesItsRow()
        ' The end marker's absolute address $A$12 yields its row number, 12.
        Assert.Equal(12, ReportCommfunc.FindRowNO("$A$12"))
    End Sub

    <Fact>
    Public Sub TaskStateFollowsStateTransformAndIsRecorded()
        ' The task's actor is sa, the same user the constructor makes current.
        AccessDatabase.ExecuteNonQuery("insert into Tasks (id,project,name,actor,state) values ('T1','P1','t','sa','提交')")
        Dim task As New PDMTask
        ' DbSelect takes a where clause and loads this one task into the object before the
        ' transition.
        task.DbSelect("where id='T1'")
        ' TransformState returns True here. The checks after it show that it writes the new state,
        ' fills endtime and records the change in StateableStates under the current user.
        Assert.True(task.TransformState("完成"))
        Assert.Equal("完成", AccessDatabase.ExecuteScalar("select state from Tasks where id='T1'").ToString)
        Assert.NotEqual("", AccessDatabase.ExecuteScalar("select endtime from Tasks where id='T1'").ToString)
        ' The like '%T1' match allows for text ahead of the task id in the stateable column.
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from StateableStates where stateable like '%T1' and state='完成' and person='sa'")))
    End Sub

End Class
