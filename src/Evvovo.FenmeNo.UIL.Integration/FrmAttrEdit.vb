' Shows a grid of attribute titles and values for editing and returns the edited values. On load,
' attrTitle and attrValue are split on the <$@$> marker into two collections, giving one grid row
' per title, and systemNameCol maps dictionary system names to grid row indexes. The two query
' buttons fill rows from a part picked through UilFolderCommFunc.QueryFolder. OK derives a part
' type from two rule-named properties and checks uniqueness through SetOnlyValue. It then either
' sends each row to the external library or rebuilds attrValue.
Imports Evvovo.FenmeNo.BRL.Integration
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.BRL.Counter
Imports Evvovo.FenmeNo.DEL.Dictionary
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.UIL.Folder
Imports Evvovo.FenmeNo.Common.Declare

Public Class FrmAttrEdit

    ''' <summary>
    ''' Declared without Ansi or Unicode, so both strings are marshalled as ANSI; it is called once
    ''' per grid row, and only when the integration software is UNIGRAPHICS.
    ''' </summary>
    Private Declare Sub InternalAddAttributeValue Lib "InterfaceForAttribute.dll" (ByVal AttributeTitle As String, ByVal AttributeValue As String)

    ''' <summary>
    ''' Holds input text of the form &lt;$@$&gt;a&lt;$@$&gt;b&lt;$@$&gt;: a leading marker, then
    ''' each item followed by a marker.
    ''' </summary>
    Public attrTitle As String
    Public attrValue As String

    Private oldRow As Integer
    ''' <summary>
    ''' Declared with an upper bound of 100, so it has 101 slots (0 to 100);
    ''' IntegrationCommFunc.GetParaName fills it.
    ''' </summary>
    Private paraName(100) As String
    Private paraNum As Integer

    Private colTitle As Collection
    Private colValue As Collection
    ''' <summary>
    ''' Keyed by dictionary system name; each entry holds the zero-based grid row whose title equals
    ''' that entry's display name.
    ''' </summary>
    Private systemNameCol As Collection
    ''' <summary>
    ''' Zero-based grid row of the first of two document rows; 0 means there are none and cmdEcmsDoc
    ''' stays hidden.
    ''' </summary>
    Private docIndex As Integer

    Private Sub FrmAttrEdit_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Try
            writeCollection()
            ' Reset before GetParaName, so the document button appears only if that call leaves a
            ' positive row index.
            docIndex = 0
            GetParaName()
            If paraNum = 0 Then cmdEcms.Visible = False
            For i As Integer = 1 To colTitle.Count
                DataGridViewAttr.Rows.Add()
                ' Titles and values are paired by position, so colValue needs at least as many
                ' items as colTitle; otherwise the lookup throws and the Catch shows its message.
                DataGridViewAttr.Rows(i - 1).Cells(0).Value = CStr(colTitle.Item(i))
                DataGridViewAttr.Rows(i - 1).Cells(1).Value = CStr(colValue.Item(i))
            Next i

            ' Must run after the rows exist, because it matches dictionary display names against
            ' column 0.
            InitSystemNameCol()

            If docIndex > 0 Then
                ' Aligns the button with the document row: grid top, plus that row's displayed top
                ' offset, plus one pixel.
                cmdEcmsDoc.Top = DataGridViewAttr.Top() + DataGridViewAttr.GetRowDisplayRectangle(docIndex, False).Top() + 1
                cmdEcmsDoc.Visible = True
            End If
            InitText()
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub InitText()
        Me.GroupBox1.Text = ResourceComm.GetResourceInfo("M_ObjAttriEdit")
        Me.cmdCancel.Text = ResourceComm.GetResourceInfo("C_cancel")
        Me.cmdOk.Text = ResourceComm.GetResourceInfo("C_Fix")
        Me.Text = ResourceComm.GetResourceInfo("C_properedit")
    End Sub

    Private Sub writeCollection()
        Dim posi As Integer
        Dim tempString As String

        colTitle = Nothing
        colTitle = New Collection
        colValue = Nothing
        colValue = New Collection
        If attrTitle <> "" Then
            ' Drops the leading five-character marker. For example, "<$@$>A<$@$>B<$@$>" becomes
            ' "A<$@$>B<$@$>". The first pass adds "A" and keeps Right(12 - 2 - 4 = 6) = "B<$@$>";
            ' the second adds "B" and leaves "", which ends the loop. Text after the last marker
            ' is never added.
            tempString = Microsoft.VisualBasic.Right(attrTitle, Len(attrTitle) - 5)
            posi = InStr(tempString, "<$@$>")
            Do While posi > 0
                Dim tempString0 As String
                tempString0 = Microsoft.VisualBasic.Left(tempString, posi - 1)
                colTitle.Add(tempString0)

                tempString = Microsoft.VisualBasic.Right(tempString, Len(tempString) - posi - 4)
                posi = InStr(tempString, "<$@$>")
            Loop
        End If

        If attrValue <> "" Then
            tempString = Microsoft.VisualBasic.Right(attrValue, Len(attrValue) - 5)
            posi = InStr(tempString, "<$@$>")
            Do While posi > 0
                Dim tempString0 As String
                tempString0 = Microsoft.VisualBasic.Left(tempString, posi - 1)
                colValue.Add(tempString0)
                tempString = Microsoft.VisualBasic.Right(tempString, Len(tempString) - posi - 4)
                posi = InStr(tempString, "<$@$>")
            Loop
        End If

    End Sub

    Private Sub GetParaName()

        Try
            ' A failure shows a resource message instead of the exception text, and the load
            ' carries on.
            IntegrationCommFunc.GetParaName(paraName, docIndex, paraNum)
        Catch ex As Exception
            MsgBox(ResourceComm.GetResourceInfo("T_ThreeErrorOrLdScs"))
        End Try

    End Sub

    Private Sub cmdEcms_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEcms.Click
        ' The whole button does nothing unless the part feature is enabled.
        If Define.g_FunctionConfig.HasPart = True Then
            Dim coll As Collection = UilFolderCommFunc.QueryFolder("PartMaster", True, "")
            If Not coll Is Nothing Then

                ' Only the first selected item is used; its element 0 goes to row 0 and element 2
                ' to row 1.
                Dim arr() As String = coll.Item(1)

                DataGridViewAttr.Rows(0).Cells(1).Value = arr(0)
                DataGridViewAttr.Rows(1).Cells(1).Value = arr(2)

                Dim customerName As String
                Dim i, j As Integer
                Dim pdm As New PDMPart
                ' Elements 10 and 1 identify the part and version whose properties are loaded for
                ' the loop below.
                pdm.PartID = arr(10)
                pdm.Ver = arr(1)
                pdm.PartProperty = Define.g_GetPartProp
                pdm.GetProperty(Nothing)

                Dim dictArr() As PDMGlobal.pdmDict
                BrlCommFunc.NewInitPDMDict(IntegrationCommFunc.DocTypeId, dictArr, False, "", True, False)
                Dim tmpStr As String

                For i = 1 To UBound(dictArr)
                    If dictArr(i).type = "2" Then
                        ' id and name are skipped and the search starts at row 2, since rows 0 and
                        ' 1 were just filled; empty property values leave the cell unchanged.
                        If dictArr(i).systemName <> "" And dictArr(i).systemName <> "id" And dictArr(i).systemName <> "name" Then
                            customerName = dictArr(i).customerName
                            tmpStr = pdm.GetValue(dictArr(i).systemName)
                            If tmpStr <> "" Then
                                For j = 2 To (DataGridViewAttr.Rows.Count - 1)
                                    If CStr(DataGridViewAttr.Rows(j).Cells(0).Value) = customerName Then
                                        DataGridViewAttr.Rows(j).Cells(1).Value = tmpStr
                                        Exit For
                                    End If
                                Next
                            End If
                        End If
                    End If
                Next

                ' Document rows are filled only when empty, whereas cmdEcmsDoc_Click overwrites
                ' them.
                If docIndex > 0 Then
                    If CStr(DataGridViewAttr.Rows(docIndex).Cells(1).Value) = "" Then
                        DataGridViewAttr.Rows(docIndex).Cells(1).Value = arr(0)
                    End If
                    If CStr(DataGridViewAttr.Rows(docIndex + 1).Cells(1).Value) = "" Then
                        DataGridViewAttr.Rows(docIndex + 1).Cells(1).Value = arr(2)
                    End If
                End If

            End If
        End If
    End Sub

    Private Sub InitSystemNameCol()
        systemNameCol = New Collection
        Dim dictArr() As PDMGlobal.pdmDict
        BrlCommFunc.NewInitPDMDict(IntegrationCommFunc.DocTypeId, dictArr, False, "", True, False)

        Dim customerName As String
        Dim systemName As String
        Dim i, j As Integer
        For i = 1 To UBound(dictArr)
            If dictArr(i).type = "2" Then
                If dictArr(i).systemName <> "" Then
                    customerName = dictArr(i).customerName
                    systemName = dictArr(i).systemName
                    For j = 0 To DataGridViewAttr.Rows.Count - 1
                        If DataGridViewAttr.Rows(j).Cells(0).Value.ToString = customerName Then
                            ' Collection.Add throws on an existing key, so two rows matching one
                            ' system name end the load in the Catch, skipping the document button
                            ' and InitText.
                            systemNameCol.Add(j, systemName)
                        End If
                    Next
                End If
            End If
        Next
    End Sub

    Private Sub cmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOk.Click
        ''部件属性比较特殊，需要根据输入的编码自动获得大属性和小属性，这里进行工作

        Dim dictRule As New DELDictionary("PartTypeCharacter")
        ' These rule values name the two system names whose grid values give the part type; a name
        ' with no grid row leaves its value Nothing.
        Dim tmpFirst As String = dictRule.GetPdmDictionaryRule("FirstCharacter")
        Dim tmpSecond As String = dictRule.GetPdmDictionaryRule("SecondCharacter")
        Dim tmpFirstValue As String
        Dim tmpSecondValue As String
        If systemNameCol.Contains(tmpFirst) Then
            tmpFirstValue = DataGridViewAttr.Rows(systemNameCol.Item(tmpFirst)).Cells(1).Value
        End If
        If systemNameCol.Contains(tmpSecond) Then
            tmpSecondValue = DataGridViewAttr.Rows(systemNameCol.Item(tmpSecond)).Cells(1).Value
        End If

        Dim typeId As String = Define.g_PartTypeProcess.GetPartType(tmpFirstValue, tmpSecondValue, False)
        ' Positionally, the parameter typeId receives "1" and clsId receives the derived part
        ' type.
        SetOnlyValue("1", typeId)

        ' In this branch attrValue is left as it was given; only the other branch rebuilds it.
        If IntegrationCommFunc.SoftUseStyle.Soft = "UNIGRAPHICS" Then
            '先将属性传到视图
            Dim title As String
            Dim value As String
            For i As Integer = 0 To (DataGridViewAttr.Rows.Count - 1)
                title = DataGridViewAttr.Rows(i).Cells(0).Value
                value = Trim(DataGridViewAttr.Rows(i).Cells(1).Value)
                InternalAddAttributeValue(title, value)
            Next i
        Else
            ' Rebuilds only the values, in the same marker format writeCollection parses; titles
            ' are not written back.
            attrValue = "<$@$>"
            For i As Integer = 0 To (DataGridViewAttr.Rows.Count - 1)
                attrValue = attrValue & Trim(DataGridViewAttr.Rows(i).Cells(1).Value) & "<$@$>"

            Next i

        End If

        Me.Close()
    End Sub

    Private Sub SetOnlyValue(ByVal typeId As String, ByVal clsId As String)

        Dim cmdText As String = "("
        Dim propValues As String = ""
        Dim collValue As Collection = BrlCommFunc.GetAllOnlyProp(clsId)

        cmdText = "("
        propValues = ""
        For Each val As String In collValue
            cmdText = cmdText + "iif(isnull(" + val + "),'',trim(cstr(" + val + ")))+'@#$%'+"
            If systemNameCol.Contains(val) Then
                propValues = propValues & CStr(DataGridViewAttr.Rows(systemNameCol.Item(val)).Cells(1).Value) & "@#$%"
            Else
                ' A property with no grid row still adds an empty segment, so propValues keeps the
                ' same positions as cmdText.
                propValues = propValues + "@#$%"
            End If
        Next

        ' For properties A and B this yields
        ' "(iif(isnull(A),'',trim(cstr(A)))+'@#$%'+iif(isnull(B),'',trim(cstr(B)))+'@#$%')"; an
        ' empty property list gives "()".
        cmdText = cmdText.TrimEnd("+"c) + ")"

        Dim ifOnly As Boolean
        Dim partNumberValue As String = ""
        Dim exceptionValue As String = ""
        ifOnly = BrlCommFunc.PropValueIsOnly(typeId, clsId, cmdText, propValues, partNumberValue, exceptionValue)

        ' If the check fails, row 0 receives exceptionValue; otherwise an empty row 0 gets a new
        ' code from OrdinalCode.GetCode("3") and an existing one is kept.
        If ifOnly = False Then
            DataGridViewAttr.Rows(0).Cells(1).Value = exceptionValue
        Else
            If CStr(DataGridViewAttr.Rows(0).Cells(1).Value) = "" Then
                DataGridViewAttr.Rows(0).Cells(1).Value = OrdinalCode.GetCode("3")
            End If
        End If

    End Sub

    Private Sub cmdEcmsDoc_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdEcmsDoc.Click
        ' Unlike cmdEcms_Click, there is no part feature check, and both document rows are
        ' overwritten.
        Dim coll As Collection = UilFolderCommFunc.QueryFolder("PartMaster", True, "")
        If Not coll Is Nothing Then
            Dim arr() As String = coll.Item(1)

            DataGridViewAttr.Rows(docIndex).Cells(1).Value = arr(0)
            DataGridViewAttr.Rows(docIndex + 1).Cells(1).Value = arr(2)

        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' Cancel always empties the output, while OK either rebuilds it or, for UNIGRAPHICS,
        ' leaves the original input.
        attrValue = ""
        Me.Close()
    End Sub

End Class
