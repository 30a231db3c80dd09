Imports System.IO
Imports System.Net
Imports System.Net.Sockets
Imports System.Threading
Imports Evvovo.FenmeNo.APP.FenmeNoIntegration

''' <summary>
''' Plays the CAD program that hosts the integration API (APP.FenmeNoIntegration FenmeNoIface): names itself, logs in,
''' calls the API's jobs with a drawing, title block, BOM and attribute strings it writes into its
''' work folder, and logs out. It listens on 11031 for the "&lt;OPEN&gt;@@path" the personal folder
''' window sends when the user opens a file there. The arguments name the jobs to run, in order
''' (all when none): putin docputin upload main attr folder insert standard docstruct docfiles partcode protel.
''' </summary>
Public Module Program

    <STAThread>
    Sub Main(ByVal args() As String)
        Application.EnableVisualStyles()
        ' The API writes its hand-over files to C:\, a capture to c:\; off Windows that drive is one folder beside
        ' the program, under both names.
        Directory.CreateDirectory("C:/")
        If Not Directory.Exists("c:/") Then Process.Start("ln", "-s C: c:").WaitForExit()
        StartOpenListener()
        ' The work folder a CAD installation records for the PDM client: GetWorkfolder reads "WorkPath", the
        ' login "workpath" (one value on Windows, two names in Mono's registry).
        For Each name As String In {"WorkPath", "workpath"}
            My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM", name, Path.Combine(Environment.CurrentDirectory, "tiwork"))
        Next
        Dim api As New FenmeNoIface
        api.UsedSoftName = SoftName.PROENGINEERDRW
        If Not api.CallPDMLogin() Then Environment.Exit(1)
        Dim work As String = api.GetWorkfolder()
        Directory.CreateDirectory(work)
        Console.WriteLine("work folder: " & work)
        Dim jobs() As String = If(args.Length > 0, args, Split("putin docputin upload main attr folder insert standard docstruct docfiles partcode protel"))
        For Each job As String In jobs
            Console.WriteLine(job & ": " & RunJob(api, job, work))
        Next
        Console.WriteLine("logout: " & api.CallQuit())
        Environment.Exit(0)
    End Sub

    ''' <summary>
    ''' One API job with the files and strings a CAD program would hand it; returns what the API
    ''' answered.
    ''' </summary>
    Public Function RunJob(ByVal api As FenmeNoIface, ByVal job As String, ByVal work As String) As String
        Dim drawing As String = work & "\EX-001.dwg"
        Select Case job
            Case "putin"
                MakeDrawing(work)
                Return api.PutInPDMInterface(drawing, work & "\EX-001.bom", work & "\EX-001.tle").ToString
            Case "docputin"
                File.WriteAllText(work & "\EX-NOTE.txt", "task file")
                Return api.UploadFileToWkInterface(work & "\EX-NOTE.txt", True).ToString
            Case "upload"
                File.WriteAllText(work & "\EX-SKETCH.dwg", "sketch")
                Return api.UploadFileToWkInterface(work & "\EX-SKETCH.dwg").ToString
            Case "main"
                Return api.CallIntegrateMain()
            Case "attr"
                Return api.CallFrmAttrEdit("<$@$>图号<$@$>名称<$@$>零件类型<$@$>", "<$@$>EX-004<$@$>螺母<$@$>通用零件<$@$>")
            Case "folder"
                api.CallfolderQuery()
                Do While Application.OpenForms.Count > 0
                    Application.DoEvents()
                    Thread.Sleep(50)
                Loop
                Return ""
            Case "insert"
                Return api.CallFrmInstpart("PartMaster", True)
            Case "standard"
                ' The header (row number, then the parameter names) and one row per part; the part's model file.
                File.WriteAllText(work & "\EX-STD-1.prt.1", "standard bolt")
                Return api.CallFrmStandardPutin("序号@-><$@$>图号<$@$>名称<$@$><&&>1@-><$@$>EX-STD-1<$@$>标准螺栓<$@$>", "1.-" & work & "\EX-STD-1.prt.1<$@$>").ToString
            Case "docstruct"
                Return api.DealWithDocStructor("1000001@->EX-010@->partId@->true").ToString
            Case "docfiles"
                MakeDrawing(work)
                Return api.DealWithDocFiles("EX-010@->" & drawing).ToString
            Case "partcode"
                Return api.GetPartCode()
            Case "protel"
                ' The same session hands over a Protel schematic, as a Protel add-in would.
                api.UsedSoftName = SoftName.protel
                Dim answer As String = api.PutInPDMInterface(MakeSchematic(work), "", "").ToString
                api.UsedSoftName = SoftName.PROENGINEERDRW
                Return answer
        End Select
        Return "unknown job"
    End Function

    ''' <summary>
    ''' Writes the drawing with its title block (title, count, then label and value lines) and BOM
    ''' (property count, the property names, a blank line, the part count, then "----&gt;" and the
    ''' values of each part), as a CAD program's capture would.
    ''' </summary>
    Public Sub MakeDrawing(ByVal work As String)
        File.WriteAllText(work & "\EX-001.dwg", "AC1015 example drawing")
        File.WriteAllLines(work & "\EX-001.tle", {"标题栏", "", "3", "图号", "EX-001", "名称", "支架", "零件类型", "通用零件"}, New Text.UTF8Encoding(False))
        File.WriteAllLines(work & "\EX-001.bom", {"4", "图号", "名称", "数量", "零件类型", "", "2", "---->1", "EX-002", "螺栓", "4", "通用零件", "---->2", "EX-003", "垫圈", "4", "通用零件"}, New Text.UTF8Encoding(False))
    End Sub

    ''' <summary>
    ''' Writes a Protel 99 SE binary schematic: one library part (reference RES2, comment EX-R1, footprint
    ''' AXIAL0.4) and a title block 500 x 200 whose anchor text is TITLE, with EX-SCH-1 in its drawing-number cell
    ''' and BOARD in its name cell; beside it the supporting sheet EX-SCH.xls that names the board 电源板; and the
    ''' installation's capture template and settings (ProtelImport_structure.mod, ImportAddin.xml) in the
    ''' folder the registry names as the client's (APPLICATIONPATH). The capture writes to c:\ (Main makes it).
    ''' </summary>
    Public Function MakeSchematic(ByVal work As String) As String
        Dim sch As String = work & "\EX-SCH.sch"
        Using w As New BinaryWriter(File.Create(sch))
            w.Write(Text.Encoding.ASCII.GetBytes("DProtel for Windows - Schematic Capture Binary File Version 1.2 - 2.0".PadRight(73)))
            w.Write(New Byte(1) {}) : w.Write(CShort(1)) : w.Write(CShort(1))
            For Each field As String In {"RES2", "R", "EX-R1", "AXIAL0.4"}.Concat(Enumerable.Repeat("", 13))
                w.Write(field)
            Next
            w.Write(CShort(0)) : w.Write(New Byte(12 + 16 + 24 - 1) {})
            For Each line As Integer() In {New Integer() {100, 0, 100, 200}, New Integer() {0, 0, 600, 0}}
                w.Write(CByte(6)) : w.Write(New Byte(6) {}) : w.Write(CShort(2))
                For Each v As Integer In line : w.Write(CUShort(v)) : Next
            Next
            For Each label As Object() In {New Object() {550, 150, "TITLE"}, New Object() {150, 20, "EX-SCH-1"}, New Object() {350, 20, "BOARD"}}
                w.Write(CByte(4)) : w.Write(CUShort(label(0))) : w.Write(CUShort(label(1))) : w.Write(New Byte(7) {}) : w.Write(CStr(label(2)))
            Next
            w.Write(CByte(255))
        End Using
        Dim sheet As New DataTable("附表")
        sheet.Columns.Add("图号") : sheet.Columns.Add("名称") : sheet.Columns.Add("父件")
        sheet.Rows.Add("EX-SCH-1", "电源板", DBNull.Value)
        Dim book As New DataSet
        book.Tables.Add(sheet)
        DataFileProvider.ExcelProvider.SetExcelData(Path.ChangeExtension(sch, "xls"), book, Nothing)
        Dim addin As String = Directory.CreateDirectory("protel").FullName
        My.Computer.Registry.SetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", "APPLICATIONPATH", addin)
        File.WriteAllLines(Path.Combine(addin, "ProtelImport_structure.mod"), {"SIZE,500,200", "LOCATE,TITLE,0,0", "图号,0,0,200,50", "名称,200,0,400,50"}, Text.Encoding.GetEncoding("gb2312"))
        File.WriteAllText(Path.Combine(addin, "ImportAddin.xml"), "<Protel><数量>数量</数量><图号>图号</图号><附表原理图号>图号</附表原理图号>" &
                          "<附表父件代号>父件</附表父件代号><附表列合并项 合并值列名="""" 非合并列=""图号;名称""/></Protel>")
        Return sch
    End Function

    ''' <summary>
    ''' The CAD side of the personal folder's "open": prints each path that arrives on 11031.
    ''' </summary>
    Private Sub StartOpenListener()
        Dim listener As New TcpListener(IPAddress.Any, 11031)
        listener.Start()
        Dim t As New Thread(Sub()
                                Do
                                    Using client As TcpClient = listener.AcceptTcpClient(), reader As New StreamReader(client.GetStream(), Text.Encoding.GetEncoding("gb2312"))
                                        Console.WriteLine("CAD opens: " & reader.ReadToEnd())
                                    End Using
                                Loop
                            End Sub)
        t.IsBackground = True
        t.Start()
    End Sub
End Module
