Imports System.Reflection
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' TiConfig class definition (A7): a type's form template stored, replaced and fetched back; configuration screens
''' of A8/A9 not covered by AdminTests and ConfigJobTests.
''' </summary>
<Collection("PDM.mdb")>
Public Class ClassTemplateTests

    Public Sub New()
        Define.InitPdmSystem()
        Define.g_PdmSystem.CurUser = "sa"
        Define.InitFunctionConfig(0)
        TiConfig.Program.StartUp()
        Define.g_PdmSystem.TempFolder = IO.Directory.CreateDirectory(IO.Path.Combine(IO.Path.GetTempPath(), "pdmtmp" & Guid.NewGuid().ToString("N"))).FullName
    End Sub

    Private Shared Function Member(Of T)(ByVal form As Object, ByVal name As String) As T
        Const flags As BindingFlags = BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic
        Dim p As PropertyInfo = form.GetType.GetProperty(name, flags)
        If p IsNot Nothing Then Return CType(p.GetValue(form, Nothing), T)
        Return CType(form.GetType.GetField(name, flags).GetValue(form), T)
    End Function

    Private Shared Sub Handler(ByVal form As Object, ByVal name As String)
        form.GetType.GetMethod(name, BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(form, New Object() {Nothing, EventArgs.Empty})
    End Sub

    ''' <summary>Runs act while a timer answers each message box with its first button; returns the texts.</summary>
    Private Shared Function Answer(ByVal act As Action) As List(Of String)
        Dim texts As New List(Of String)
        Dim timer As New Timer With {.Interval = 200}
        AddHandler timer.Tick, Sub()
                                   For Each f As Form In Application.OpenForms
                                       If f.GetType.Name = "MessageBoxForm" Then
                                           texts.Add(CStr(f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                                           f.Controls.OfType(Of Button)().First().PerformClick()
                                           Exit For
                                       End If
                                   Next
                               End Sub
        timer.Start()
        Try
            act()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return texts
    End Function

    ''' <summary>A Word template (.docx content, as the Word stand-in reads) holding the given placeholders.</summary>
    Private Shared Function WordTemplate(ByVal name As String, ByVal ParamArray placeholders() As String) As String
        Dim file As String = IO.Path.Combine(Define.g_PdmSystem.TempFolder, "src", name)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(file))
        Dim doc As New NPOI.XWPF.UserModel.XWPFDocument
        For Each p As String In placeholders
            doc.CreateParagraph().CreateRun().SetText(p)
        Next
        Using fs As New IO.FileStream(file, IO.FileMode.Create)
            doc.Write(fs)
        End Using
        Return file
    End Function

    <Fact>
    Public Sub AFormTemplateAppliedAgainReplacesTheStoredOneWhichTheTypeThenShows()
        Using screen As New UIL.Config.FrmClassDefine("doc", PDMGlobal.OpType.Modify)
            screen.Show()
            Dim tree As TreeView = Member(Of TreeView)(screen, "tvModel")
            Dim open As Action = Sub() screen.GetType.GetMethod("tvModel_NodeMouseDoubleClick", BindingFlags.Instance Or BindingFlags.NonPublic).Invoke(screen, New Object() {tree, New TreeNodeMouseClickEventArgs(tree.Nodes.Find("doc__document", True)(0), MouseButtons.Left, 2, 0, 0)})
            open()
            Dim tabs As TabControl = Member(Of TabControl)(screen, "TabControl")
            tabs.SelectedTab = tabs.TabPages("TabPageTemplate")
            Dim view As UIL.Browser.PDMBrowser = Member(Of UIL.Browser.PDMBrowser)(screen, "PDMView")
            Try
                ' What the file dialog of cmdTemAdd_Click hands on; the template holds one of the type's attributes.
                For Each name As String In {"first.doc", "second.doc"}
                    view.BrowserFileName = WordTemplate(name, "<fenmeno_name>")
                    Answer(Sub() Handler(screen, "cmdTemApply_Click"))
                Next
                Assert.Equal("second.doc", AccessDatabase.ExecuteScalar("select orgname from binaryfiles where filename='document__template'"))
                Assert.Equal("name", AccessDatabase.ExecuteScalar("select sysname from newdictionary where doctype='@document@' and type='11'"))
                view.BrowserFileName = ""
                open()
                Assert.Equal(IO.Path.Combine(Define.g_PdmSystem.TempFolder, "second.doc"), view.BrowserFileName.Replace("\", "/"))
            Finally
                BRL.Config.ConfigCommFunc.DeletePDMDict("document__template", "@document@", "'11'", "1111", "document")
            End Try
        End Using
    End Sub
End Class
