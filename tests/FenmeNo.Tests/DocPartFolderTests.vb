' Runs document, part and folder business rules against the shared seeded PDM.mdb. xUnit builds a
' new instance for each test, so the constructor resets global state every time: the PDM system,
' sa as current user, client config 0 and the document types. Each test inserts its rows under a
' GUID-based key, so rows left by earlier tests in the shared copy cannot clash. A test then calls
' one rule and checks its effect by counting rows with the Count helper.
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Folder
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' The rules under the document, part and folder screens (BRL.Document, BRL.Part, BRL.Folder) on the seeded PDM.mdb.
''' </summary>
<Collection("PDM.mdb")>
Public Class DocPartFolderTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitClientConfig(0)
        Define.InitDocType()
    End Sub

    Private Shared Function Count(ByVal sql As String) As Integer
        ' The argument is a table with an optional where clause, such as "drawing where oid='x'",
        ' placed after "select count(*) from".
        Return CInt(AccessDatabase.ExecuteScalar("select count(*) from " & sql))
    End Function

    <Fact>
    Public Sub DocumentCheckOutMakesANewVersionAndUndoRemovesIt()
        ' The oid is 11 characters: "D" plus the first 10 hex digits of a GUID.
        Dim oid As String = "D" & Guid.NewGuid().ToString("N").Substring(0, 10)
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('{oid}','n','图纸',1,8,'',0,'a.dwg','sa')")
        AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('{oid}',1,'n','2024-01-01','sa','a.dwg',0,'8','{oid}')")
        Dim master As New PdmDocMaster
        Dim newVer As String = ""
        ' CheckOut returns 1 on success and writes the new version into newVer. Starting from
        ' currevision 1 it adds version 2, a workspace row owned by sa, and a master held by sa at
        ' revision 2.
        Assert.Equal(1, master.CheckOut(oid, "drawing", "sa", "1", "图纸", "", newVer))
        Assert.Equal("2", newVer)
        Assert.Equal(1, Count($"drawing where oid='{oid}' and version=2"))
        Assert.Equal(1, Count($"pdmworkspace where oid='{oid}' and rev=2 and owner='sa'"))
        Assert.Equal(1, Count($"pdmdocmaster where oid='{oid}' and holder='sa' and currevision=2"))
        ' 另一人不能再签出
        Dim holder As String = ""
        ' A second check-out by u1 returns 2 and reports the current holder, sa, through the
        ' holder argument.
        Assert.Equal(2, master.CheckOut(oid, "drawing", "u1", "2", "图纸", holder))
        Assert.Equal("sa", holder)
        ' UndoCheckOut reverses all three writes. The version-2 row and the workspace row go, and
        ' the master returns to holder '' and revision 1.
        Assert.True(master.UndoCheckOut(oid, "2", "图纸", "sa", "drawing"))
        Assert.Equal(0, Count($"drawing where oid='{oid}' and version=2"))
        Assert.Equal(0, Count($"pdmworkspace where oid='{oid}'"))
        Assert.Equal(1, Count($"pdmdocmaster where oid='{oid}' and holder='' and currevision=1"))
    End Sub

    <Fact>
    Public Sub DeletingTheNewestVersionPointsTheMasterAtTheOneLeftThoughItIsNotCheckedIn()
        Dim oid As String = "D" & Guid.NewGuid().ToString("N").Substring(0, 10)
        ' The master starts at revision 2, held by sa, with name 'n'. Deleting version 2 must
        ' point it back at version 1 and take that version's name, whose apostrophe is doubled in
        ' the SQL literal.
        AccessDatabase.ExecuteNonQuery($"insert into pdmdocmaster (oid,name,doctype,currevision,status,holder,securitylevel,filename,creater) values ('{oid}','n','图纸',2,1,'sa',0,'a.dwg','sa')")
        ' 剩下的版本 1 在流程中（status 2），不是签入的 8
        AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('{oid}',1,'O''Neil','2024-01-01','sa','a.dwg',0,'2','{oid}')")
        AccessDatabase.ExecuteNonQuery($"insert into drawing (oid,version,name,createtime,creater,filename,securitylevel,status,EvvovoObjectId) values ('{oid}',2,'O''Neil','2024-01-02','sa','a.dwg',0,'1','{oid}')")
        Assert.True(New PdmDocVersion().DeleteOneVer(oid, "drawing", "2"))
        Assert.Equal(1, Count($"pdmdocmaster where oid='{oid}' and currevision=1 and name='O''Neil'"))
    End Sub

    <Fact>
    Public Sub SubPartsTakeTheNextSerialAndANewVersionKeepsTheOrder()
        Dim id As String = "P" & Guid.NewGuid().ToString("N").Substring(0, 10)
        ' Only PartID and Ver are set. AddSub files its parttopart rows under them.
        Dim part As New PDMPart With {.PartID = id, .Ver = 1}
        part.AddSub(0, "A", 1, 2, "")
        part.AddSub(0, "B", 1, 3, "")
        ' With two subparts added, GetSerialNo gives 3.
        Assert.Equal(3, part.GetSerialNo())
        ' Adding A again under the same part and version throws, so a subpart appears only once
        ' per parent version.
        Assert.ThrowsAny(Of Exception)(Function() part.AddSub(0, "A", 1, 2, ""))
        ' In version 2, B is the only subpart, yet it must get serial 2 and not 1: the order from
        ' version 1 is kept.
        part = New PDMPart With {.PartID = id, .Ver = 2}
        part.AddSub(0, "B", 1, 3, "")
        Assert.Equal(2, CInt(AccessDatabase.ExecuteScalar($"select serial from parttopart where superid='{id}' and superver=2 and subid='B'")))
    End Sub

    <Fact>
    Public Sub DeleteFolderTakesItsSubFoldersRightsAndBindings()
        Dim folder As New PDMFolder With {.FolderType = 2}
        ' CreateFolder returns the new folder's integer id, which the next call uses as the
        ' parent.
        Dim a As Integer = folder.CreateFolder("A" & Guid.NewGuid().ToString("N"), 2, 0, "")
        Dim b As Integer = folder.CreateFolder("B", a, 0, "")
        ' 新目录继承上级的权限和对象分类
        Assert.Equal(255, folder.GetFolderRolePower(b, "sa"))
        ' B, a subfolder of a folder made under 2, must carry as many FenmeNoFolderDocType rows as
        ' folder 2. sa's power on B is 255.
        Assert.Equal(Count("FenmeNoFolderDocType where folderid=2"), Count($"FenmeNoFolderDocType where folderid={b}"))
        ' 目录里的文档也被删除: 读着pdmfolder时写库, 在SQLite上要等锁(已报告), 这里只删空目录
        Assert.True(folder.DeleteFolder(a))
        ' Deleting A also removes B, and every folder, right and doc-type row of both.
        Assert.Equal(0, Count($"prdfolder where folder_id in ({a},{b})"))
        Assert.Equal(0, Count($"FenmeNoFolderPower where pdmfolderid in ({a},{b})"))
        Assert.Equal(0, Count($"FenmeNoFolderDocType where folderid in ({a},{b})"))
    End Sub

    <Fact>
    Public Sub AFolderRightAddsItsBitsToTheParentFolderButNotToTheRoot()
        Dim folder As New PDMFolder With {.FolderType = 0}
        Dim a As Integer = folder.CreateFolder("R" & Guid.NewGuid().ToString("N"), 1, 0, "")
        Dim b As Integer = folder.CreateFolder("B", a, 0, "")
        ' Rights added on B go to its parent A, OR-ed together: 128 then 2 give 130.
        folder.AddSuperFolderRight(CStr(b), "r1", 128)
        folder.AddSuperFolderRight(CStr(b), "r1", 2)
        Assert.Equal(130, folder.GetFolderRolePower(a, "r1"))
        ' A's parent is folder 1, which this test takes as the root. Adding a right on A leaves r1
        ' with 0 there.
        folder.AddSuperFolderRight(CStr(a), "r1", 128)
        Assert.Equal(0, folder.GetFolderRolePower(1, "r1"))
    End Sub

    <Fact>
    Public Sub PartQueryFindsReleasedPartsOnThisDatabase()
        Dim id As String = "Q" & Guid.NewGuid().ToString("N").Substring(0, 10)
        AccessDatabase.ExecuteNonQuery($"insert into pmaster (id,name,attr) values ('{id}','q',0)")
        ' With a pmaster row and a revision 1 row at status 1, PartQuery, given a select list and
        ' a where clause, must return exactly one row for the new id.
        AccessDatabase.ExecuteNonQuery($"insert into partrevision (id,version,name,status) values ('{id}',1,'q',1)")
        Assert.Equal(1, PartCommFunc.PartQuery("select PartRevision.id", $"PartRevision.id='{id}'").Rows.Count)
    End Sub
End Class
