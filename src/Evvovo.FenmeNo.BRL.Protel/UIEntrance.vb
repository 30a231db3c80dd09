' Extracts title-block and parts-list data from a schematic file and writes them to two fixed text
' files. Process2D reads the install path from the registry and takes the merge and quantity
' attribute names from an XML config (ParseConfigFile). It collects the document type's custom
' attribute names and runs the import library, then applies the supporting-table analysis and
' passes the first resulting item to CatchInfo. Errors end in a message box and an early return
' rather than an exception to the caller.
Imports Evvovo.FenmeNo.Common.Declare
Imports System.IO
Imports System.Windows.Forms
Imports Selleno.DraveLio.PLL.Product2
Imports Evvovo.FenmeNo.BRL.Common
Imports ProtelCommon
Imports System.Xml
Imports BasicProtel99API


''' <summary>
''' 实体检出的时候，提供一个入口，供托盘群调用。
''' </summary>
Partial Public Class UIEntrance
    ''' <summary>
    ''' PDM服务端安装路径
    ''' </summary>
    Private Shared pdmServerPath As String

    ''' <summary>
    ''' 配置文件的路径
    ''' </summary>
    Private Shared configureFile As String

    ''' <summary>
    ''' 标题块项目的lstTBItems
    ''' </summary>
    Private Shared lstTBItems As ArrayList

    ''' <summary>
    ''' 标题块项目框或者说标题块本身的大小信息
    ''' </summary>
    Private Shared tbSize As Drawing.Size
    Private Shared locTxtInfo As BasicProtel99API.ImpModItem '定位信息

    '''<summary>
    '''标题栏块标识信息属性
    '''</summary>
    Private Shared blockTitleAttr As String = ""
    ''' <summary>
    ''' 二维数据提取方法
    ''' </summary>
    ''' <param name="docTypeId">文档类别</param>
    ''' <param name="filePath">protel的完整路径</param>
    Public Shared Sub Process2D(ByVal docTypeId As String, ByVal filePath As String, ByRef sender As Object, ByRef catchItem As Object, ByRef errorInfo As String)
        Dim i As Integer
        Dim pdmCatchInfo As String
        '2012年6月15日，为了增加标准件属性去标准库中查找，修改原函数中属性值
        Dim lstCustURSInfo As New ArrayList()
        ' Outputs are reset first; after a caught error they keep whatever was set before the
        ' failure.
        catchItem = Nothing
        errorInfo = ""
        Try
            pdmServerPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", _
                                                                            "APPLICATIONPATH", "")

            configureFile = Path.Combine(pdmServerPath & "\", "ImportAddin.xml")

            '解析配置文件
            Dim mergeAttr As String, countAttr As String
            mergeAttr = ""
            countAttr = ""
            ' The thrown exception goes to the Catch below, which shows it and returns.
            If Not File.Exists(filePath) Then
                Throw (New Exception("Import图档文件不存在，请重新连接。"))
            End If
            ' ParseConfigFile catches its own errors, so on failure both names stay "" and
            ' processing continues.
            ParseConfigFile(configureFile, mergeAttr, countAttr)

            Dim modPath As String
            modPath = Path.Combine(pdmServerPath & "\", "ProtelImport_structure.mod")
            ParseMod(modPath)

            Dim pdmAttr() As PDMGlobal.pdmDict = Nothing
            BrlCommFunc.NewInitPDMDict(docTypeId, pdmAttr, False, "", True, False)

            ' Index 0 is skipped. Only type "2" attributes are kept, minus the merge and count
            ' names; when those are "", an attribute with an empty name is also dropped.
            For i = 1 To UBound(pdmAttr)
                If pdmAttr(i).type = "2" Then
                    If pdmAttr(i).customerName = mergeAttr Or pdmAttr(i).customerName = countAttr Then
                        Continue For
                    End If
                    lstCustURSInfo.Add(pdmAttr(i).customerName)
                End If
            Next i

            Dim lstPartNumberInfo As ArrayList
            lstPartNumberInfo = Nothing

            Dim p As New BasicProtel99API.ImpProtel99Sch
            ' An empty blockTitleAttr selects the overload that takes tbSize and locTxtInfo;
            ' otherwise the block title attribute is passed instead.
            If String.IsNullOrEmpty(blockTitleAttr) Then
                catchItem = p.Process2D(filePath, tbSize, locTxtInfo, lstTBItems, lstPartNumberInfo, lstCustURSInfo, mergeAttr, countAttr, errorInfo)
            Else
                catchItem = p.Process2D(filePath, lstTBItems, lstPartNumberInfo, lstCustURSInfo, mergeAttr, countAttr, blockTitleAttr, errorInfo)
            End If
            ' The value "success" counts as no error.
            If Not String.IsNullOrEmpty(errorInfo) And errorInfo <> "success" Then
                Throw (New Exception(errorInfo))
            End If

            ' An empty title-block result is treated as a failure.
            If catchItem.AttrValues Is Nothing OrElse catchItem.AttrValues.Count = 0 Then
                Throw (New Exception("标题栏项目提取结果为空，请检查Protel原理图是否正确填写，或者mod文件是否定制正确。"))
            End If
            If catchItem Is Nothing Then
                Return
            End If
            catchItem.FileName = filePath


            '2012年5月16日，添加protel对于支持表的处理
            Dim tempCatchItems() As Selleno.DraveLio.PLL.Product2.CatchItem
            ' When the analysis returns an array, catchItem becomes that array, and the first
            ' element is the one written out.
            tempCatchItems = ProtelCommon.AnalyzeSupporting.AnalyzeSupportingTable(catchItem, configureFile)
            If Not tempCatchItems Is Nothing Then
                catchItem = tempCatchItems
            End If


            pdmCatchInfo = UIEntrance.CatchInfo(If(tempCatchItems Is Nothing, catchItem, tempCatchItems(0)))
        Catch ex As Exception
            MsgBox("提取二维文件提示：" & ex.Message)
            Return
        End Try
    End Sub

    '反馈protel提取信息的函数
    Public Shared Function CatchInfo(ByVal catchItem As Selleno.DraveLio.PLL.Product2.CatchItem) As String
        Dim errmsg As String
        Dim objstream As System.IO.StreamWriter = Nothing

        Try
            Dim protel99filepath As String
            Dim bomfilepath As String
            Dim key As String
            Dim attrValues As Hashtable, bomItem As Hashtable
            Dim i As Integer
            ' Fixed output paths; each file is deleted and then opened for append, so it holds
            ' only this call's output.
            protel99filepath = "c:\title123.tle"
            bomfilepath = "c:\bom123.bom"
            If My.Computer.FileSystem.FileExists(protel99filepath) Then
                My.Computer.FileSystem.DeleteFile(protel99filepath)
            End If
            '以系统编码写（FrmPutIn用LineInput按系统编码读），UTF-8不带BOM（LineInput不跳过BOM）
            objstream = My.Computer.FileSystem.OpenTextFileWriter(protel99filepath, True, If(System.Text.Encoding.Default.CodePage = 65001, New System.Text.UTF8Encoding(False), System.Text.Encoding.Default))
            ' Title file layout: file name, "headb", attribute count, then alternating key and
            ' value lines, so two attributes give seven lines.
            objstream.WriteLine(catchItem.FileName)
            objstream.WriteLine("headb")
            objstream.WriteLine(catchItem.AttrValues.Count)
            attrValues = catchItem.AttrValues
            For Each key In attrValues.Keys
                objstream.WriteLine(key)
                objstream.WriteLine(attrValues(key))
            Next
            objstream.Close()
            If My.Computer.FileSystem.FileExists(bomfilepath) Then
                My.Computer.FileSystem.DeleteFile(bomfilepath)
            End If
            objstream = My.Computer.FileSystem.OpenTextFileWriter(bomfilepath, True, If(System.Text.Encoding.Default.CodePage = 65001, New System.Text.UTF8Encoding(False), System.Text.Encoding.Default))
            ' BOM file layout: column count and keys taken from the first item, the file name, the
            ' item count, then a "---->n" line per item followed by its values in that item's own
            ' key order. With no items the file is left empty.
            If catchItem.BomItems.Count <> 0 Then
                bomItem = catchItem.BomItems.Item(0).AttrValues
                objstream.WriteLine(bomItem.Count)
                For Each key In bomItem.Keys
                    objstream.WriteLine(key)
                Next
                objstream.WriteLine(catchItem.FileName)
                objstream.WriteLine(catchItem.BomItems.Count)
                For i = 1 To catchItem.BomItems.Count
                    bomItem = catchItem.BomItems.Item(i - 1).AttrValues
                    objstream.WriteLine("---->" & i)
                    For Each key In bomItem.Keys

                        objstream.WriteLine(bomItem(key))
                    Next
                Next
                objstream.Close()
            End If
        Catch ex As Exception
            ' errmsg is set only here, so a successful call returns Nothing.
            errmsg = "填写信息提示：" & Err.Description
        Finally
            If objstream IsNot Nothing Then
                ' Runs after the explicit Close calls as well; closing a StreamWriter that is
                ' already closed has no further effect.
                objstream.Close()
            End If
        End Try

        Return errmsg
    End Function


    ''' <summary>
    ''' 解析配置文件，获取信息
    ''' </summary>
    ''' <param name="configFilePath">配置文件名称包括路径</param>
    ''' <param name="mergeAttr">合并属性</param>
    ''' <param name="countAttr">数量属性</param>
    Private Shared Sub ParseConfigFile(ByVal configFilePath As String, ByRef mergeAttr As String, _
                                       ByRef countAttr As String)
        mergeAttr = ""
        countAttr = ""
        Dim xmlDoc As New XmlDocument
        xmlDoc.XmlResolver = Nothing
        '将XML文件装入XmlDocument对象

        Try
            xmlDoc.Load(configFilePath)

            Dim elmRoot As XmlElement
            ' Takes the first element with this tag anywhere in the document; indexing an empty
            ' node list yields Nothing, which leaves the name "".
            elmRoot = CType(xmlDoc.GetElementsByTagName("合并项")(0), XmlElement)
            If Not elmRoot Is Nothing AndAlso elmRoot.InnerText <> "" Then
                mergeAttr = elmRoot.InnerText.Trim()
            End If

            elmRoot = CType(xmlDoc.GetElementsByTagName("数量")(0), XmlElement)
            If Not elmRoot Is Nothing AndAlso elmRoot.InnerText <> "" Then
                countAttr = elmRoot.InnerText.Trim()
            End If

        Catch ex As Exception

            ' A load or parse failure is only shown, so the caller continues with both names set
            ' to "".
            MsgBox("解析Protel提取配置文件（ImportAddin.xml）出错。请检查是否正确部署该文件。错误的具体原因为：" & ex.Message)
            Return
        End Try
    End Sub


End Class
