' Checks the seeded PDM.mdb through the class-property layer and raw readers. The collection
' fixture copies the built database into a new temp folder and points DataDirectory there for the
' whole collection, then restores the earlier value when disposed. DataDirectory is one setting
' for the process, so the collection turns off parallel runs. Every class tagged with the
' "PDM.mdb" collection shares this one copy, so rows written by one test stay visible to later
' ones. The tests read the seeded sa user and its role, and round-trip an organisation and a
' person without a password through ColProperties.
Imports Evvovo.FenmeNo.Common.Encrypt
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Common.Data

''' <summary>
''' The database tests run alone: |DataDirectory| (FenmeNoTrial in App.config) is one setting for the whole process.
''' </summary>
<CollectionDefinition("PDM.mdb", DisableParallelization:=True)>
Public Class PdmDatabaseCollection
    Implements ICollectionFixture(Of PdmDatabaseFixture)
End Class

''' <summary>
''' A copy of the PDM.mdb that database/Database.targets built from schema.sql and seed.sql beside the tests.
''' </summary>
Public Class PdmDatabaseFixture
    Implements IDisposable

    ''' <summary>
    ''' The field initializer runs before the constructor body overwrites DataDirectory. Dispose can
    ''' therefore put back whatever the process had, including Nothing.
    ''' </summary>
    Private ReadOnly m_oldDirectory As Object = AppDomain.CurrentDomain.GetData("DataDirectory")

    Public Sub New()
        Dim built As String = IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PDM.mdb")
        ' The fixture fails with the expected path in the message when the build did not leave
        ' PDM.mdb beside the test binaries.
        Assert.True(IO.File.Exists(built), "database/Database.targets did not make " & built)
        Dim dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "pdmseed" & Guid.NewGuid().ToString("N"))
        IO.Directory.CreateDirectory(dir)
        ' Tests write to a copy, so the built file stays as seeded for the next test run.
        IO.File.Copy(built, IO.Path.Combine(dir, "PDM.mdb"))
        AppDomain.CurrentDomain.SetData("DataDirectory", dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        AppDomain.CurrentDomain.SetData("DataDirectory", m_oldDirectory)
    End Sub
End Class

<Collection("PDM.mdb")>
Public Class DatabaseTests

    <Fact>
    Public Sub SaLogsInWithAnEmptyPasswordAndHasTheAdministratorRole()
        ' frmLogin.cmdOk_Click: the user is looked up through the psn class, then the password is compared.
        Dim classProp As New ColProperties
        ' ClsId must be set before ClassprosInitialize loads the class definition. The test then
        ' expects class "psn" to map to the persons table.
        classProp.ClsId = "psn"
        classProp.ClassprosInitialize()
        Assert.Equal("persons", classProp.ObjsTable)
        Assert.NotNull(classProp.GetObj("sa"))
        ' After GetObj loads the row for "sa", indexing by position 1 reads the property holding
        ' the id.
        Assert.Equal("sa", classProp(1).Value)
        ' A DBNull password counts as "". The stored value must equal JaMi("") and differ from
        ' JaMi("x"), so sa logs in with an empty password and a wrong one is told apart.
        Dim stored As String = IIf(IsDBNull(classProp("password").Value), "", classProp("password").Value.ToString).ToString
        Assert.Equal(StringCryptography.JaMi(""), stored)
        Assert.NotEqual(StringCryptography.JaMi("x"), stored)
        ' UserCommFunc.IsFrozen and IsAdminRole (TiConfig).
        Dim reader As New BaseDataReader("select * from persons where lower(id)='sa'")
        ' lower(id) matches sa whatever its case in the table. The test expects a status other
        ' than "-1".
        Assert.True(reader.Read())
        Assert.NotEqual("-1", reader("status").ToString)
        reader.Close()
        ' A funroleuser row whose personid and funroleid are both 'sa' is what this test takes as
        ' the administrator role.
        reader = New BaseDataReader("select personid from funroleuser where personid='sa' and funroleid = 'sa'")
        Assert.True(reader.HasRows)
        reader.Close()
    End Sub

    <Fact>
    Public Sub ColPropertiesCreatesReadsAndUpdatesAnOrganisation()
        Dim org As New ColProperties
        org.ClsId = "org"
        org.ClassprosInitialize()
        org.NewObj()
        org("id").Value = "dbtest"
        org("name").Value = "测试组织"
        org("manager").Value = "sa"
        ' UpdateObj returns the string "0" when the save succeeds, which every save in this class
        ' asserts.
        Assert.Equal("0", org.UpdateObj())

        ' A separate ColProperties instance reads the row back, so the values come from the
        ' database and not the writer's memory. The non-ASCII names check that the text
        ' round-trips unchanged.
        Dim read As New ColProperties
        read.ClsId = "org"
        read.ClassprosInitialize()
        Assert.NotNull(read.GetObj("dbtest"))
        Assert.Equal("测试组织", read("name").Value.ToString)
        Assert.Equal("sa", read("manager").Value.ToString)

        ' EditObj puts the loaded object into edit mode, so the next UpdateObj changes the
        ' existing row. The count of 1 below shows no second row was inserted.
        read.EditObj()
        read("name").Value = "改名组织"
        Assert.Equal("0", read.UpdateObj())

        Dim again As New ColProperties
        again.ClsId = "org"
        again.ClassprosInitialize()
        Assert.NotNull(again.GetObj("dbtest"))
        Assert.Equal("改名组织", again("name").Value.ToString)
        Dim count As New BaseDataReader("select count(*) from orgs where id='dbtest'")
        Assert.True(count.Read())
        Assert.Equal(1, CInt(count(0)))
        count.Close()
    End Sub

    <Fact>
    Public Sub APersonAddedWithAnEmptyPasswordLogsInWithAnEmptyPassword()
        Dim psn As New ColProperties
        psn.ClsId = "psn"
        psn.ClassprosInitialize()
        psn.NewObj()
        psn("id").Value = "dbnopw"
        psn("name").Value = "无密码"
        ' The password is set explicitly to the empty string, and securitylevel is given as the
        ' Integer 1.
        psn("password").Value = ""
        psn("securitylevel").Value = 1
        Assert.Equal("0", psn.UpdateObj())

        ' frmLogin.cmdOk_Click compares JaMi of the typed password with the stored one, a database null read as "".
        Dim read As New ColProperties
        read.ClsId = "psn"
        read.ClassprosInitialize()
        Assert.NotNull(read.GetObj("dbnopw"))
        ' Whatever the save stored for the empty password, the read must yield JaMi(""), the value
        ' an empty typed password is compared with. A database null is read as "" first.
        Dim stored As String = IIf(IsDBNull(read("password").Value), "", read("password").Value.ToString).ToString
        Assert.Equal(StringCryptography.JaMi(""), stored)
    End Sub
End Class
