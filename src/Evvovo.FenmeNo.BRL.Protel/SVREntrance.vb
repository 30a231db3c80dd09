' Builds one lookup query per row of an attribute grid from a configured SQL template, and
' collects each query's result rows. InitializeProTelId loads the template and result-attribute
' settings from an XML file found through a registry path. GetMatchObjectData then records the
' 【...】 placeholders in the template (ExplainSql), fills them with each row's cell values
' (CreateSql), reads the results and gathers them in grid-row order. All state lives in shared
' fields, so LoadConfiguration must run before ExplainSql and CreateSql.
Imports Evvovo.FenmeNo.BRL.Common
Imports System.Windows.Forms

''' <summary>
''' 获取matchObjectData的相关数据信息，
''' 现在在进行实体检入的时候，获取编号信息的时候。
''' </summary>
Public Class SVREntrance

    ''' <summary>
    ''' Holds the template with its 【...】 placeholders after loading, but CreateSql's filled-in
    ''' query is written back here, so it must be reloaded before each row.
    ''' </summary>
    Private Shared Sql As String  '根据提取的二维中数据，进行查询的查询语句
    Private Shared EDAResultAttr As String  '从protel原理图上获取的标题栏的属性——值对信息
    Private Shared PDMResultAttr As String  '对应的pdm服务器中对应的属性与其值的信息内容（即对于上面属性信息进行转化）

    Private Shared pdmClientPath As String  '根据注册表中保存的信息，获取到客户端的路径
    Private Shared xmlPath As String '从客户端路径，组织配置的文件路径信息，用来读取配置文件的信息

    ''' <summary>
    ''' Nothing shown assigns this field, so GetMatchObjectData always returns this initial value as
    ''' the second list element.
    ''' </summary>
    Private Shared IsAllowFillIdMamual As String = "是"
    ''' <summary>
    ''' Maps each placeholder, brackets included, to its trimmed inner text, e.g. "【 A+B 】" to
    ''' "A+B"; ExplainSql builds it and CreateSql reads it.
    ''' </summary>
    Private Shared EDAAttrInSql As Hashtable = Nothing  '从sql语句中，获取到EDA属性的属性值信息

    '''<summary>
    ''' 获取matchObjectData的相关数据信息，
    ''' 现在在进行实体检入的时候，获取编号信息的时候。
    '''</summary>
    Public Shared Sub InitializeProTelId(ByVal edaAttrGridView As DataGridView, ByRef matchObjectData As Collection, ByRef IsAllowFillIdMamual As String)
        ' When the registry path or the file is missing, LoadConfiguration only shows a message,
        ' so Sql keeps its earlier value, which is Nothing on a first call.
        LoadConfiguration()
        ' In VB a Nothing string compares equal to "", so a template that was never loaded also
        ' ends the call here.
        If Sql = "" Then
            Exit Sub
        Else
            Dim EDAResultAttrValue As New Hashtable()
            Dim returnArr As New ArrayList()
            Dim ResultEDAAttr As String = "", ResultPDMAttr As String = ""
            returnArr = GetMatchObjectData(edaAttrGridView, ResultEDAAttr, ResultPDMAttr)
            ' Nothing means the settings were incomplete or a query failed; the ByRef outputs are
            ' then left unchanged.
            If returnArr IsNot Nothing Then
                ' Holds one entry per queried grid row: either a Collection of result strings or
                ' "" when that row's query returned nothing.
                matchObjectData = returnArr.Item(0)
                IsAllowFillIdMamual = CStr(returnArr.Item(1))
            End If
        End If
    End Sub


    ''' <summary>
    ''' Returns a two-element list of the per-row results and the manual-entry flag, or Nothing on
    ''' failure; the ByRef strings receive the configured result attributes.
    ''' </summary>
    Private Shared Function GetMatchObjectData(ByVal edaAttrGridView As DataGridView, _
                                                ByRef resultEDAAttr As String, ByRef resultPDMAttr As String) As ArrayList
        Dim row As Integer, column As Integer, sqlStr As String
        Dim selStr As New Collection, lstSrc As New Collection
        Dim returnList As New ArrayList
        Dim itemEDAAttrHashTable As New Hashtable()

        '检查配置文件信息是否完整
        If Sql = Nothing Or EDAResultAttr = Nothing Or PDMResultAttr = Nothing Then
            ' Because Nothing equals "" in VB, an empty setting counts as missing just like an
            ' absent one.
            MsgBox("配置文件配置内容不完整，无法进行查询，请联系系统管理员。")
            Return Nothing
        End If

        '对于获取到的sql语句信息，进行解释，将EDA属性用字典保存
        ExplainSql()

        resultEDAAttr = EDAResultAttr
        resultPDMAttr = PDMResultAttr

        ' The loop starts at grid row 1, so row 0 is never queried; a grid of 4 rows gives three
        ' lstSrc entries in row order.
        Try
            '针对于Grid中存在的每一行，每一行均拼装为一段查询，放至集合，完成后循环遍历
            For row = 1 To edaAttrGridView.Rows.Count - 1 '第一行为Header
                'column为属性的个数
                For column = 0 To edaAttrGridView.Columns.Count - 1
                    ' Keys are column names, and they must match the placeholder texts in the
                    ' template; the same table is reused, so each row overwrites the previous
                    ' row's values.
                    itemEDAAttrHashTable(edaAttrGridView.Columns(column).Name) = edaAttrGridView.Rows(row).Cells(column).Value
                Next

                ' Restores the unfilled template, because the previous iteration replaced Sql with
                ' a filled query that has no placeholders left.
                LoadConfiguration()

                '创建sql语句
                Sql = CreateSql(itemEDAAttrHashTable)
                sqlStr = Sql

                Dim sqlReader As New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(sqlStr)
                Dim b_Have As Boolean
                b_Have = False
                selStr = New Collection()

                Try
                    '获取sqlReader中的内容
                    If sqlReader.FieldCount > 1 Then
                        While sqlReader.Read()
                            selStr.Add(sqlReader(0).ToString() + "$$$$" + sqlReader(1).ToString())
                            b_Have = True
                        End While
                    Else
                        While sqlReader.Read()
                            selStr.Add(sqlReader(0).ToString())
                            b_Have = True
                        End While
                    End If

                Finally
                    ' Closing in Finally releases the reader even when Read throws; the outer
                    ' Catch then discards the results of every row.
                    sqlReader.Close()
                End Try

                '将从图面上获取到的属性及其其对应的属性值对信息保存至List中
                If b_Have Then
                    lstSrc.Add(selStr)  '实体列表中，存在相关的实体
                Else
                    ' The "" entry keeps lstSrc aligned with the grid, so entry k still matches
                    ' grid row k+1.
                    lstSrc.Add("")
                End If
            Next

        Catch ex As Exception
            MsgBox("使用已知的sql语句进行数据的查询获取:" & ex.Message)
            Return Nothing
        End Try

        returnList.Add(lstSrc)
        returnList.Add(IsAllowFillIdMamual)
        Return returnList
    End Function


    ''' <summary>
    ''' 读取配置文件信息
    ''' </summary>
    Private Shared Sub LoadConfiguration()
        ' A missing key gives Nothing and a missing value gives the default "", and both pass the
        ' check below.
        pdmClientPath = My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\PDMS\PDM2008", _
                                                                            "APPLICATIONPATH", "")
        If pdmClientPath = "" Then
            MsgBox("客户端注册信息找不到客户端安装路径，请联系系统管理员。")
            Exit Sub
        End If
        xmlPath = System.IO.Path.Combine(pdmClientPath, "AddinConfig.xml")

        '判断配置文件存在
        If Not System.IO.File.Exists(xmlPath) Then
            MsgBox("客户端配置文件AddinConfig.xml不存在，无法正常执行，请联系系统管理员。")
            Exit Sub
        End If

        Dim xmlDocument As New Xml.XmlDocument()
        ' With no resolver, Load does not fetch external resources such as DTDs.
        xmlDocument.XmlResolver = Nothing
        ''将XML文件装入XmlDocument对象
        xmlDocument.Load(xmlPath)
        Dim node As Xml.XmlNode

        ' Only direct children of the root are read; a repeated element overwrites earlier ones,
        ' and an absent element leaves the field's previous value.
        For Each node In xmlDocument.DocumentElement.ChildNodes
            If node.Name = "Sql" Then
                Sql = node.InnerText.Trim()
            ElseIf node.Name = "EDAResultAttr" Then
                EDAResultAttr = node.InnerText.Trim()
            ElseIf node.Name = "PDMResultAttr" Then
                PDMResultAttr = node.InnerText.Trim()
            End If
        Next
    End Sub

    ''' <summary>
    ''' 对于获取到的sql语句信息，进行解释，将EDA属性用字典保存
    ''' </summary>
    Private Shared Sub ExplainSql()
        Dim attrStr As String
        Dim index As Integer
        Dim iBegin As Integer = -1, iEnd As Integer = -1
        If Sql = Nothing Or Sql = "" Then
            Exit Sub
        Else
            EDAAttrInSql = New Hashtable()
            ' Scans for bracket pairs: a new 【 restarts the capture, and a 】 with no open 【 is
            ' ignored. "a=【X】 and b=【 Y 】" gives "【X】"→"X" and "【 Y 】"→"Y", and repeated
            ' placeholders collapse into one key.
            For index = 0 To Sql.Length - 1
                If Sql(index) = "【" Then
                    iBegin = index
                ElseIf Sql(index) = "】" And iBegin <> -1 Then
                    iEnd = index
                    attrStr = Sql.Substring(iBegin, iEnd - iBegin + 1)
                    EDAAttrInSql(attrStr) = attrStr.Substring(1, attrStr.Length - 2).TrimStart().TrimEnd()
                    iBegin = -1
                    iEnd = -1
                End If
            Next
        End If
    End Sub

    ''' <summary>
    ''' 创建sql语句
    ''' </summary>
    Private Shared Function CreateSql(ByVal edaAttr As Hashtable) As String
        If Sql = Nothing Or Sql = "" Then
            Return ""
        End If
        If EDAAttrInSql Is Nothing Or EDAAttrInSql.Count = 0 Then
            ' Without placeholders the template is used unchanged for every row.
            Return Sql
        End If
        Dim returnStr As String = Sql
        ' Hashtable order is undefined, so placeholders are filled in no fixed order.
        Dim item As System.Collections.IDictionaryEnumerator = EDAAttrInSql.GetEnumerator()
        While item.MoveNext()
            Dim parameter As String = item.Value.ToString() '获取每一个【】中的内容
            Dim source As String = ""
            ' A "+" placeholder becomes a single literal with every part wrapped in %, e.g.
            ' A="10k" and B="0603" give '%10k%%0603%', which matches text holding both in that
            ' order. Unknown parts show a message and are skipped, and Nothing values add nothing.
            If parameter.Contains("+") Then
                Dim parameterArr() As String = parameter.Split("+"c)  '得到【】中多个值
                Dim itemParameter As String
                source = "'"
                For Each itemParameter In parameterArr '对每一个值得到其值,拼装为"盘 %复杂零值% "
                    If Not edaAttr.ContainsKey(itemParameter.Trim()) Then
                        MsgBox("插件配置文件AddinConfig.xml中设置的EDA属性" + itemParameter + "，在二维提取规则中没有进行对应的设置，请检查更正配置文件。")
                    ElseIf edaAttr(itemParameter.Trim()) IsNot Nothing Then
                        source += "%" + DealWithSpecialCharactor(edaAttr(itemParameter.Trim()).ToString().Trim()) + "%"
                    End If
                Next
                source += "'"
                returnStr = returnStr.Replace(item.Key.ToString(), source)
            Else
                If edaAttr.ContainsKey(parameter) Then
                    ' An empty cell removes the placeholder and rewrites the preceding "like" to
                    ' match anything: "x LIKE 【P】 AND y" becomes x LIKE '%%' AND y, apart from
                    ' extra spaces. The clamp handles a placeholder at the very end of the text.
                    If edaAttr(parameter) Is Nothing Then
                        Dim index1 As Integer = returnStr.IndexOf(item.Key.ToString())
                        returnStr = returnStr.Remove(index1, item.Key.ToString().Length)
                        If index1 > returnStr.Length - 1 Then
                            index1 = returnStr.Length - 1
                        End If
                        For index As Integer = index1 - 1 To 0 Step -1
                            If (returnStr(index) = " ") AndAlso ((index1 - index - 1 > 0) And returnStr.Substring(index + 1, index1 - index - 1).Trim().ToLower() = "like") Then

                                returnStr = returnStr.Remove(index + 1, index1 - index - 1)
                                returnStr = returnStr.Insert(index + 1, " LIKE '%%' ")
                            End If
                        Next
                    Else
                        ' Trims the value, doubles its quotes and wraps it as '%value%' for a
                        ' contains-match; Replace fills every occurrence of the placeholder.
                        source = "'%" + DealWithSpecialCharactor(edaAttr(parameter).ToString().Trim()) + "%'"
                        returnStr = returnStr.Replace(item.Key.ToString(), source)
                    End If

                Else
                    ' The placeholder stays in the query text after this message.
                    MsgBox("插件配置文件AddinConfig.xml中设置的EDA属性" + parameter + "，在二维提取规则中没有进行对应的设置，请检查更正配置文件。")
                End If
            End If
        End While
        Return returnStr
    End Function
    ''' <summary>
    ''' 对属性值中出现的特殊字符，如'
    ''' 进行转义
    ''' </summary>
    ''' <param name="attrValue">sql工具中的属性值</param>
    Private Shared Function DealWithSpecialCharactor(ByVal attrValue As String) As String
        '1.遇到单引号。1变2，作为转义
        If attrValue.Contains("'") Then
            ' "O'Hara" becomes "O''Hara", the SQL literal form of a single quote.
            attrValue = attrValue.Replace("'", "''")
        End If
        Return attrValue
    End Function


End Class
