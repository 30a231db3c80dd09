' A form that exports every part whose effect time falls in a chosen range into one XML
' bill-of-materials file. On load the range defaults to the 24 hours ending at the current hour,
' and the export button turns the pickers into begin and end strings. It reads the output folder
' from an ini file and fetches the matching parts, then hands them to WriteXml. WriteXml emits
' Version, Parent, Component, ComponentOpt and ComponentRmk sections in that order under one Bom
' element. The endTime field is shared: the click handler sets it, and WriteXml reads it to name
' the file, so WriteXml must only run after the click has set it.
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Product
Imports Evvovo.FenmeNo.Common.Function
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports System.Xml
Imports System.IO
Imports Evvovo.FenmeNo.UIL.ClassProp

Public Class FrmERPIntegrate
    ''' <summary>
    ''' Holds the end of the export range as text; kept at class level because WriteXml formats it
    ''' into the output file name.
    ''' </summary>
    Dim endTime As String

    '*******************************************************************************
    '函式名称: ButtonOutput_Click
    '
    '功能描述: 导出集成数据
    '
    '返回值  : 
    '*******************************************************************************
    Private Sub ButtonOutput_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonOutput.Click
        '开始时间
        Dim beginTime As String = DateTimePickerBeginTime.Value & " " & NumericUpDownBeginHour.Value & ":00:00"
        ' The hour is appended unpadded, so end hour 9 gives a string ending in " 9:00:00";
        ' beginTime uses the same format.
        endTime = DateTimePickerEndTime.Value & " " & NumericUpDownEndHour.Value & ":00:00"
        Dim filepath As String
        ' The output folder is the WorkingPath key under the Path section of
        ' PDMIntegrationConfig.ini beside the executable.
        filepath = ReadIniFile("Path", "WorkingPath", My.Application.Info.DirectoryPath & "\PDMIntegrationConfig.ini", 128)
        ' Creating the folder first stops XmlWriter.Create from failing on a missing directory.
        If Not My.Computer.FileSystem.DirectoryExists(filepath) Then
            My.Computer.FileSystem.CreateDirectory(filepath)
        End If
        Dim parts As Collection
        ' Each item is itself a Collection. As used below, item 1 is the part ID, item 2 its
        ' version and item 3 the code written as InvCode.
        parts = GetPartsLimitEffectTime(beginTime, endTime)
        ' With no parts in range, no file is created and only a notice is shown.
        If parts.Count > 0 Then
            WriteXml(parts, filepath)
        Else
            MsgBox(GetResourceInfoReplace("M_CurrSeleTimeLimitNoEffectPart"), MsgBoxStyle.Information)
        End If
    End Sub
    '*******************************************************************************
    '函式名称: WriteXml
    '
    '功能描述: 整理生成xml文件输出
    '
    '返回值  : 
    '*******************************************************************************
    Private Sub WriteXml(ByVal parts As Collection, ByVal filePath As String)
        ' Makes one pass per section, and all passes index parts by the same position i, so BomId
        ' ties each Version, Parent and Component back to its part.
        Dim partInfo As Collection
        Dim i As Integer
        Dim tempRed As Boolean
        ' tempCol records, per part position, whether that part has children. Integer keys are
        ' converted to strings such as "1", which is why later lookups use CStr(i).
        Dim tempCol As New Collection
        Dim part As PDMPart
        Dim componentLis As Collection
        tempRed = False
        Dim subPartInfo As Collection
        Dim writer As XmlWriter = Nothing
        Try
            Dim settings As New XmlWriterSettings()
            settings.Indent = True
            ' With OmitXmlDeclaration set, the WriteStartDocument call below emits no XML
            ' declaration.
            settings.OmitXmlDeclaration = True
            ' Names the file from endTime, so an end hour of 9 on a given day gives
            ' BOM_<yyyyMMdd>090000.xml; exporting again with the same end time replaces that file.
            writer = XmlWriter.Create(filePath + "\" + "BOM_" + Format(CDate(endTime), "yyyyMMddHHmmss") + ".xml", settings)
            writer.WriteStartDocument()
            ' The root element's attributes are fixed values, apart from several left empty.
            writer.WriteStartElement("ufinterface")
            writer.WriteAttributeString("sender", "")
            writer.WriteAttributeString("receiver", "U8")
            writer.WriteAttributeString("roottag", "Bom")
            writer.WriteAttributeString("docid", "")
            writer.WriteAttributeString("proc", "Query")
            writer.WriteAttributeString("codeexchanged", "N")
            writer.WriteAttributeString("exportneedexch", "N")
            writer.WriteAttributeString("paginate", "0")
            writer.WriteAttributeString("display", "物料清单")
            writer.WriteAttributeString("family", "生产制造")
            writer.WriteAttributeString("timestamp", "")
            writer.WriteStartElement("Bom")

            ' First pass. A part with no children in the current view is flagged "False" and
            ' skipped here and in the Parent and Component passes, so BomId values can have gaps.
            For i = 1 To parts.Count
                partInfo = parts.Item(i)
                If IsExistSubPart(partInfo.Item(1), partInfo.Item(2), g_View.CurViewValue) Then
                    tempCol.Add("True", i, Nothing, Nothing)
                Else
                    tempCol.Add("False", i, Nothing, Nothing)
                    Continue For
                End If
                writer.WriteStartElement("Version")
                writer.WriteStartElement("BomId")
                writer.WriteString(i)
                writer.WriteEndElement()
                writer.WriteStartElement("BomType")
                '标准结构
                writer.WriteString("1")
                writer.WriteEndElement()
                writer.WriteStartElement("Version")
                ' The version is multiplied by ten, so version 3 is written as 30; item 2 must
                ' therefore be numeric.
                writer.WriteString(10 * partInfo.Item(2))
                writer.WriteEndElement()
                writer.WriteStartElement("VersionDesc")
                writer.WriteString("10")
                writer.WriteEndElement()
                writer.WriteStartElement("VersionEffDate")
                ' Version 3 gives 2000-01-03; the version is put in the day place, padded to two
                ' digits.
                writer.WriteString("2000-01-" & Format(CInt(partInfo.Item(2)), "00") & "T00:00:00+08:00")
                writer.WriteEndElement()
                writer.WriteStartElement("IdentCode")
                writer.WriteEndElement()
                writer.WriteStartElement("IdentDesc")
                writer.WriteEndElement()
                ' Writes empty elements Define1 through Define16.
                For j As Integer = 1 To 16
                    writer.WriteStartElement("Define" & j)
                    writer.WriteEndElement()
                Next
                writer.WriteStartElement("ApplyCode")
                writer.WriteEndElement()
                writer.WriteStartElement("ApplySeq")
                writer.WriteEndElement()
                '预投自制
                writer.WriteStartElement("Status")
                writer.WriteString("3")
                writer.WriteEndElement()
                ' Closes the outer Version element opened at the top of this loop body.
                writer.WriteEndElement()

            Next
            '输入母件的信息

            For i = 1 To parts.Count
                ' Uses the flag from the first pass, so only parts that got a Version element get
                ' a Parent.
                If tempCol.Item(CStr(i)) = "False" Then
                    Continue For
                End If
                partInfo = parts.Item(i)
                writer.WriteStartElement("Parent")
                writer.WriteStartElement("BomId")
                writer.WriteString(i)
                writer.WriteEndElement()
                writer.WriteStartElement("InvCode")
                ' The parent's inventory code is item 3 of the part record.
                writer.WriteString(partInfo.Item(3))
                writer.WriteEndElement()
                writer.WriteStartElement("InvName")
                writer.WriteString("")
                writer.WriteEndElement()
                writer.WriteStartElement("InvAddCode")
                writer.WriteString("")
                writer.WriteEndElement()
                For j As Integer = 1 To 10
                    writer.WriteStartElement("Free" & j)
                    writer.WriteEndElement()
                Next
                writer.WriteStartElement("EngineerFigNo")
                writer.WriteEndElement()
                writer.WriteStartElement("ParentScrap")
                writer.WriteString("0.000")
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next

            '输出子件的信息
            '组件count
            Dim componentCount As Integer
            For i = 1 To parts.Count
                If tempCol.Item(CStr(i)) = "False" Then
                    Continue For
                End If
                partInfo = parts.Item(i)
                ' Loads the part from its ID and version. It then lists its children with the same
                ' view value the first pass used in IsExistSubPart.
                part = New PDMPart()
                part.PartID = partInfo.Item(1)
                part.Ver = partInfo.Item(2)
                part.PartProperty = g_GetPartProp
                part.GetProperty(Nothing)
                part.ViewType = g_View.CurViewValue
                componentLis = part.SubPart2("")
                ' Each child record is read by name: EvvovoObjectId gives its code and Number its
                ' quantity.
                For j As Integer = 1 To componentLis.Count
                    componentCount = componentCount + 1
                    subPartInfo = componentLis.Item(j)
                    writer.WriteStartElement("Component")
                    writer.WriteStartElement("OpComponentId")
                    writer.WriteString(componentCount)
                    writer.WriteEndElement()
                    writer.WriteStartElement("BomId")
                    writer.WriteString(i)
                    writer.WriteEndElement()
                    writer.WriteStartElement("SortSeq")
                    ' The sort sequence restarts for each parent: the first three children get 10,
                    ' 20 and 30.
                    writer.WriteString(j * 10)
                    writer.WriteEndElement()
                    writer.WriteStartElement("OpSeq")
                    writer.WriteString("0000")
                    writer.WriteEndElement()
                    writer.WriteStartElement("InvCode")
                    ' The child's inventory code is its EvvovoObjectId.
                    writer.WriteString(subPartInfo.Item("EvvovoObjectId"))
                    writer.WriteEndElement()
                    For k As Integer = 1 To 10
                        writer.WriteStartElement("Free" & k)
                        writer.WriteEndElement()
                    Next
                    writer.WriteStartElement("EngineerFigNo")
                    writer.WriteEndElement()
                    writer.WriteStartElement("EffBegDate")
                    writer.WriteString("2001-01-01T00:00:00+08:00")
                    writer.WriteEndElement()
                    writer.WriteStartElement("EffEndDate")
                    writer.WriteString("2099-12-31T00:00:00+08:00")
                    writer.WriteEndElement()
                    writer.WriteStartElement("FVFlag")
                    writer.WriteString("1")
                    writer.WriteEndElement()
                    writer.WriteStartElement("BaseQtyN")
                    ' The quantity is written as the child's Number, with BaseQtyD fixed at 1
                    ' below.
                    writer.WriteString(subPartInfo.Item("Number"))
                    writer.WriteEndElement()
                    writer.WriteStartElement("BaseQtyD")
                    writer.WriteString("1")
                    writer.WriteEndElement()
                    writer.WriteStartElement("CompScrap")
                    writer.WriteString("0")
                    writer.WriteEndElement()
                    writer.WriteStartElement("ByproductFlag")
                    writer.WriteString("false")
                    writer.WriteEndElement()
                    writer.WriteStartElement("OptionsId")
                    ' OptionsId follows OpComponentId, matching the ComponentOpt entries below.
                    writer.WriteString(componentCount)
                    writer.WriteEndElement()
                    writer.WriteStartElement("AuxUnitCode")
                    writer.WriteEndElement()
                    writer.WriteStartElement("ChangeRate")
                    writer.WriteEndElement()
                    writer.WriteStartElement("AuxBaseQtyN")
                    writer.WriteEndElement()
                    writer.WriteStartElement("ProductType")
                    writer.WriteString("1")
                    writer.WriteEndElement()
                    ' Writes empty elements Define22 through Define37.
                    For k As Integer = 22 To 37
                        writer.WriteStartElement("Define" & k)
                        writer.WriteEndElement()
                    Next

                    writer.WriteEndElement()
                Next
            Next

            '输出componentOpt

            For i = 1 To componentCount
                writer.WriteStartElement("ComponentOpt")
                writer.WriteStartElement("OptionsId")
                writer.WriteString(i)
                writer.WriteEndElement()
                writer.WriteStartElement("Offset")
                writer.WriteString("0")
                writer.WriteEndElement()
                writer.WriteStartElement("WIPType")
                writer.WriteString("3")
                writer.WriteEndElement()
                writer.WriteStartElement("AccuCostFlag")
                writer.WriteString("true")
                writer.WriteEndElement()

                writer.WriteStartElement("DrawDeptCode")
                writer.WriteEndElement()

                writer.WriteStartElement("Whcode")
                writer.WriteString("11")
                writer.WriteEndElement()

                writer.WriteStartElement("OptionalFlag")
                writer.WriteString("false")
                writer.WriteEndElement()

                writer.WriteStartElement("MutexRule")
                writer.WriteString("2")
                writer.WriteEndElement()

                writer.WriteStartElement("PlanFactor")
                writer.WriteString("100")
                writer.WriteEndElement()


                writer.WriteEndElement()
            Next
            '输出备注componentRmk

            For i = 1 To componentCount
                writer.WriteStartElement("ComponentRmk")
                writer.WriteStartElement("RemarkId")
                writer.WriteString(i)
                writer.WriteEndElement()
                writer.WriteStartElement("OpComponentId")
                writer.WriteString(i)
                writer.WriteEndElement()
                writer.WriteStartElement("SortSeq")
                writer.WriteString("100")
                writer.WriteEndElement()
                writer.WriteEndElement()
            Next


            ' These two calls close Bom and then the ufinterface root, in reverse order of
            ' opening.
            writer.WriteEndElement()
            writer.WriteEndElement()
            writer.Flush()
            ' Success is reported only after the flush; any exception skips it and shows the
            ' exception message instead.
            MsgBox(GetResourceInfoReplace("M_exportComplete"), MsgBoxStyle.Information)
        Catch ex As Exception
            MsgBox(GetResourceInfoReplace("M_ExportFailSpecficReason") & ex.Message, MsgBoxStyle.Information)
        Finally
            ' Runs on success or failure, so the file handle is released in both cases.
            If writer IsNot Nothing Then
                writer.Close()
            End If
        End Try


    End Sub

    '*******************************************************************************
    '函式名称: FrmERPIntegrate_Load
    '
    '功能描述: 窗体加载
    '
    '返回值  : 
    '*******************************************************************************
    Private Sub FrmERPIntegrate_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        InitText()
        ' Round-tripping through a yyyy-MM-dd string strips the time, so the end picker holds
        ' today's date at midnight as returned by DatNow.
        DateTimePickerEndTime.Value = CDate(Format(CDate(DatNow()), "yyyy-MM-dd"))
        ' Begin is one day before end and both hours take the current hour, so by default the
        ' range covers the 24 hours ending now.
        DateTimePickerBeginTime.Value = DateTimePickerEndTime.Value.AddDays(-1)
        NumericUpDownEndHour.Value = CDate(DatNow()).Hour
        NumericUpDownBeginHour.Value = NumericUpDownEndHour.Value
    End Sub

    '*******************************************************************************
    '函式名称: InitText
    '
    '功能描述: 初始化资源信息
    '
    '返回值  : 
    '*******************************************************************************
    Private Sub InitText()
        ' Labels, buttons and the title come from resource keys; the two time labels get a
        ' full-width colon appended.
        GroupBox1.Text = GetResourceInfo("C_ExportSet")
        Label2.Text = GetResourceInfo("C_EndTime") & "："
        Label1.Text = GetResourceInfo("C_BeginTime") & "："
        ButtonOutput.Text = GetResourceInfo("M_Export")
        ButtonExit.Text = GetResourceInfo("C_exit")
        Me.Text = GetResourceInfo("T_ERPIntegrateDataBatchExport")
    End Sub

    '*******************************************************************************
    '函式名称: ButtonExit_Click
    '
    '功能描述: 退出按钮
    '
    '返回值  : 
    '*******************************************************************************
    Private Sub ButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ButtonExit.Click
        ' Closes the form without exporting.
        Me.Close()
    End Sub
End Class
