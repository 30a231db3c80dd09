Imports Evvovo.FenmeNo.BRL.Config
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' The rules of BRL.User (BRL.User) that FrmUsers and the TiConfig login rest on, BRL.Counter's (BRL.Counter) numbering and BRL.Config's (BRL.Config) class tables, on the seeded PDM.mdb.
''' </summary>
<Collection("PDM.mdb")>
Public Class UserCounterRuleTests

    <Fact>
    Public Sub DeleteUserIsRefusedWhileTheUserHoldsWork()
        ' FrmUsers' delete stops when a check below says the user still holds work.
        AccessDatabase.ExecuteNonQuery("insert into persons (id,name,status) values ('w046','w',0)")
        ' Both checks are False before any workspace or task row exists, so the later True results
        ' come from the two inserts alone.
        Assert.False(UserCommFunc.ExistPdmWorkspace("w046"))
        Assert.False(UserCommFunc.HasTaskOrHasProject("w046"))
        AccessDatabase.ExecuteNonQuery("insert into pdmworkspace (oid,rev,owner) values ('o046',1,'w046')")
        ' A task row naming this user as actor is enough for HasTaskOrHasProject to turn True; no
        ' project row is inserted.
        AccessDatabase.ExecuteNonQuery("insert into tasks (id,actor,state) values ('t046','w046','进行')")
        Assert.True(UserCommFunc.ExistPdmWorkspace("w046"))
        Assert.True(UserCommFunc.HasTaskOrHasProject("w046"))
    End Sub

    <Fact>
    Public Sub FreezeMarksTheUserFrozenAndThawClearsIt()
        AccessDatabase.ExecuteNonQuery("insert into persons (id,name,status) values ('f046','f',0)")
        ' Status -1 is the frozen status and 0 the normal one, as the assertions that follow show.
        UserCommFunc.SetPersonStatus("f046", -1)
        ' IsFrozen is asked with upper-case F046 and still finds f046, so the match ignores case.
        Assert.True(UserCommFunc.IsFrozen("F046"))
        UserCommFunc.SetPersonStatus("f046", 0)
        Assert.False(UserCommFunc.IsFrozen("f046"))
    End Sub

    <Fact>
    Public Sub OnlyUsersWithTheSaRoleAreAdministrators()
        Assert.True(UserCommFunc.IsAdminRole("sa"))
        ' r046 gets a role, but it is designer rather than sa, so IsAdminRole stays False.
        AccessDatabase.ExecuteNonQuery("insert into funroleuser (personid,funroleid) values ('r046','designer')")
        Assert.False(UserCommFunc.IsAdminRole("r046"))
    End Sub

    <Fact>
    Public Sub DocumentCountersNumberInOrder()
        ' Seed: type "drawing" uses counter DocCode (prefix DOC-, width 5, not continuous).
        Define.InitDocType()
        ' No document uses a code yet, so the first code is the DOC- prefix plus 1 padded to width
        ' 5: DOC-00001.
        Assert.Equal("DOC-00001", CounterCommFunc.NewGetDocCode("drawing"))
        AccessDatabase.ExecuteNonQuery("insert into pdmdocmaster (oid,EvvovoObjectId) values ('c072','DOC-00001')")
        ' UpdateCounterMax records the used code's number as the counter's maximum; the next line
        ' reads it back without the prefix, as 00001.
        CounterCommFunc.UpdateCounterMax("drawing", "DOC-00001")
        Assert.Equal("00001", CounterCommFunc.GetCounterType("DocCode").Item("CounterMax"))
        ' The next code is the maximum plus one, padded again: 00001 becomes DOC-00002.
        Assert.Equal("DOC-00002", CounterCommFunc.NewGetDocCode("drawing"))
    End Sub

    <Fact>
    Public Sub PartCopyCodeTakesTheNextNumberAfterTheHighest()
        AccessDatabase.ExecuteNonQuery("insert into pmaster (id) values ('PC0007')")
        AccessDatabase.ExecuteNonQuery("insert into pmaster (id) values ('PC0012')")
        ' The count goes on from the highest existing code, PC0012, not from the PC0007 passed in,
        ' and the four-digit width is kept: PC0013.
        Assert.Equal("PC0013", CounterCommFunc.NewGetPartCopyCode("PC0007"))
    End Sub

    Private Shared Function Columns(ByVal table As String) As String
        Dim names As String = ""
        Dim reader As New Data.BaseDataReader("pragma table_info(" & table & ")")
        While reader.Read()
            names &= reader("name").ToString & ","
        End While
        ' The reader is closed before returning, so it is released before the caller's next query.
        reader.Close()
        Return names
    End Function

    <Fact>
    Public Sub NewAttributeBecomesAColumnAndDeletingItDropsIt()
        ' FrmClassDefine's attribute dialog on the seeded document type "document"; DeleteAttr also clears association props.
        Assert.Equal("", ConfigCommFunc.CreateAttr("doc", "document", "color", "颜色", 1, "varchar", 32, "", 1, 11, 0))
        Assert.Contains("color,", Columns("document"))
        Assert.Equal(1, CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='document' and prop='color'")))
        ' DeleteAttr returns Nothing on success, unlike CreateAttr's empty string.
        Assert.Null(ConfigCommFunc.DeleteAttr("doc", "document", "color"))
        Assert.DoesNotContain("color,", Columns("document"))
        Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='document' and prop='color'")))
    End Sub

    <Fact>
    Public Sub DeletingADocumentTypeDropsItsTableAndRowsAndLeavesOtherWorkflowTypes()
        ' The rows CreateDocType writes (its ALTER TABLE ... ADD CONSTRAINT awaits the Jet stand-in).
        AccessDatabase.ExecuteNonQuery("create table x071 (oid varchar(64), version int)")
        AccessDatabase.ExecuteNonQuery("insert into classprops (class,prop,name,datatype,length,attr,dispindex,gridname) values ('x071','oid','o','varchar',64,4101,1,'')")
        AccessDatabase.ExecuteNonQuery("insert into workflows (id,classapplicable) values ('wf071','drawing@x071@document@')")
        AccessDatabase.ExecuteNonQuery("insert into workflows (id,classapplicable) values ('wf072','drawing@')")
        ' DeleteDocType also returns an empty string on success.
        Assert.Equal("", ConfigCommFunc.DeleteDocType("x071", "x"))
        Assert.Equal("", Columns("x071"))
        Assert.Equal(0, CInt(AccessDatabase.ExecuteScalar("select count(*) from classprops where class='x071'")))
        ' Only the x071@ entry is cut out; the classes before and after it keep their order, and
        ' wf072, which never named x071, is left unchanged.
        Assert.Equal("drawing@document@", AccessDatabase.ExecuteScalar("select classapplicable from workflows where id='wf071'"))
        Assert.Equal("drawing@", AccessDatabase.ExecuteScalar("select classapplicable from workflows where id='wf072'"))
    End Sub

    <Fact>
    Public Sub TheOrgsOfABranchTakeInWhatLiesBelowEachOfItsChildren()
        ' Two levels lie under b069: children c069a and c069b, each with one child of its own.
        AccessDatabase.ExecuteNonQuery("insert into orghierarchy (org,orgchild) values ('b069','c069a'),('b069','c069b'),('c069a','g069a'),('c069b','g069b')")
        Dim all As String = "'b069','c069a','c069b','g069a','g069b'"
        ' The result is a comma list of quoted ids that includes the branch itself; it is split
        ' and sorted before the comparison, so the order it comes back in does not matter.
        Assert.Equal(all, String.Join(",", UserCommFunc.GetBranchOrgByBranchID("b069").Split(","c).OrderBy(Function(o) o)))
        Dim branches As New Collection
        branches.Add("b069")
        ' The overload that takes a Collection of branch ids gives the same list for this single
        ' branch.
        Assert.Equal(all, String.Join(",", UserCommFunc.GetBranchOrgByBranchID(branches).Split(","c).OrderBy(Function(o) o)))
    End Sub
End Class
