' These routines fill two list views on the rights form, one row per document type, showing which
' object permissions the current role holds. Each routine clears its list view and builds its
' columns in one of two ways. When isRepower is true, the columns come from the rights returned by
' g_RightClass.GetRepower. When isRepower is false, a fixed set of nine columns is used. Each
' routine then walks the shared docCollection, keeps only the entries whose flag field has its
' category bit, and writes Yes/No cells by testing the role's power mask. InitDocForm ends by
' setting docCollection to Nothing, so InitSystemDocRight, which iterates the same collection, has
' to run first.
#Region "Imports 命名空间"

Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Constant
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.RightClass
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.UIL.Common.TreeListOpt
Imports Evvovo.FenmeNo.BRL.Part
Imports Evvovo.FenmeNo.UIL.Common.BaseFunc
Imports Evvovo.FenmeNo.UIL.Common
Imports Evvovo.FenmeNo.DEL.Rule
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.User
Imports Evvovo.FenmeNo.BRL.User
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Microsoft.VisualBasic.Compatibility.VB6.Support

#End Region

Partial Public Class FrmSetRight
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

#Region "控件"

#End Region

#Region "公共属性"

#End Region

#Region "私有变量"

#End Region

#Region "InitDocForm 初始化文档属性权限"

    ''' <summary>
    ''' Rebuilds lvDocForm for document types flagged with DocTypeTreePower.DocType. Each
    ''' docCollection entry is a String array. Element 0 becomes the item text and is the key passed
    ''' to GetRoleRight. Element 1 fills the second column. Element 2 is parsed with CLng as a flag
    ''' mask. After filling, the first row is selected, FillDocFormPropRightlv is loaded for it, and
    ''' docCollection is released.
    ''' </summary>
    Private Sub InitDocForm()
        Dim i As Integer
        Dim Item As ListViewItem
        Dim j As Integer
        Dim txtArr() As String

        ' Clearing first means a repeated call replaces the columns instead of appending a second
        ' set after the old ones.
        Me.lvDocForm.Columns.Clear()

        ' Loads objRight with the rights entries for the "formdoc" category and m_roleId. Only
        ' slots 1 to UBound are read afterwards, so slot 0 never yields a column.
        If isRepower = True Then
            g_RightClass.GetRepower(objRight, "formdoc", "", m_roleId)
        End If

        ' UBound(objRight) <> 0 means at least one entry beyond slot 0. If isRepower is true but
        ' the array only has slot 0, control falls to the final Else, which builds just the two
        ' descriptive columns.
        If isRepower = True And UBound(objRight) <> 0 Then
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))

            ' Every entry is checked against each of the seven bits, and a bit gets a column the
            ' first time any entry carries it. The result is the union of all entries' rights.
            ' Column order always follows the check order (create, view, delete, notice,
            ' favorites, direct check-in, download), not the order of the entries.
            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And PDMGlobal.objPower.create) = PDMGlobal.objPower.create Then
                    ' IfColObjExist guards against a second column when several entries share the
                    ' same bit.
                    If Me.IfColObjExist(Me.lvDocForm, "objcreate") = False Then
                        ' This Add overload takes the column Name first. The Name is built as
                        ' "<bit value>,<key>", and the row loop later splits it on the comma to
                        ' recover the bit to test. Changing this format would break that test.
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.create & ",objcreate", ResourceComm.GetResourceInfo("C_create"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.view) = PDMGlobal.objPower.view Then
                    If Me.IfColObjExist(Me.lvDocForm, "objview") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.view & ",objview", ResourceComm.GetResourceInfo("C_view"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.del) = PDMGlobal.objPower.del Then
                    If Me.IfColObjExist(Me.lvDocForm, "objdelete") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.del & ",objdelete", ResourceComm.GetResourceInfo("C_delete"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.broadcast) = PDMGlobal.objPower.broadcast Then
                    If Me.IfColObjExist(Me.lvDocForm, "objbroadcast") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.broadcast & ",objbroadcast ", ResourceComm.GetResourceInfo("C_notice"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.webaccess) = PDMGlobal.objPower.webaccess Then
                    If Me.IfColObjExist(Me.lvDocForm, "objwebaccess") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.webaccess & ",objwebaccess", ResourceComm.GetResourceInfo("C_favorites"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.nowkf) = PDMGlobal.objPower.nowkf Then
                    If Me.IfColObjExist(Me.lvDocForm, "objnowkf") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.nowkf & ",objnowkf", ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.download) = PDMGlobal.objPower.download Then
                    If Me.IfColObjExist(Me.lvDocForm, "objdownload") = False Then
                        Me.lvDocForm.Columns.Add(PDMGlobal.objPower.download & ",objdownload", ResourceComm.GetResourceInfo("C_download"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If
            Next
        ElseIf isRepower = False Then
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_create"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_view"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_delete"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_notice"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_favorites"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(TwipsToPixelsX(1000)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_download"), CInt(TwipsToPixelsX(1000)))
        Else
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvDocForm.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))
        End If

        ' Items are cleared separately from the columns, so rows from an earlier call cannot
        ' remain under the new headers.
        Me.lvDocForm.Items.Clear()

        ' docCollection is indexed from 1 to Count, as a VB Collection is. Entries without the
        ' DocType bit are skipped, which lets the same collection also feed InitSystemDocRight
        ' with its SysDoc filter.
        For i = 1 To docCollection.Count
            If (CLng(CType(docCollection(i), String())(2)) And PDMGlobal.DocTypeTreePower.DocType) = PDMGlobal.DocTypeTreePower.DocType Then
                Item = Me.lvDocForm.Items.Add(CType(Me.docCollection(i), String())(0))
                ' Without this, each sub item would take the item's own colour and the red/black
                ' ForeColor set below would not show.
                Item.UseItemStyleForSubItems = False
                Item.SubItems.Add(CType(Me.docCollection(i), String())(1))
                ' power is a form-level field holding this role's permission mask for the type key
                ' in element 0. It is overwritten for every row.
                power = g_RightClass.GetRoleRight(m_roleId, CType(docCollection(i), String())(0))

                ' A mask of zero or less is shown as all "No" in the Else branch. Any positive
                ' mask is tested bit by bit.
                If power > 0 Then
                    If isRepower = True And UBound(objRight) <> 0 Then
                        ' Starts at 2 to skip the type and name columns. At that point the item
                        ' already holds sub items 0 (text) and 1 (name), so each Add lands at
                        ' index j and lines up with column j.
                        For j = 2 To Me.lvDocForm.Columns.Count - 1
                            txtArr = Split(Me.lvDocForm.Columns(j).Name, ",")
                            ' The column's bit, taken from the first part of its Name, is compared
                            ' after both values are converted with CShort. A column reads Yes only
                            ' if every bit of its value is set in power. For example, a mask with
                            ' the create and view bits but not the delete bit gives Yes/black
                            ' under create and view and No/red under delete.
                            If (CShort(power) And CShort(txtArr(0))) = CShort(txtArr(0)) Then
                                Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                Item.SubItems(j).ForeColor = Color.Black
                            Else
                                Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                Item.SubItems(j).ForeColor = Color.Red
                            End If
                        Next
                    ElseIf isRepower = False Then
                        If (CShort(power) And PDMGlobal.objPower.create) = PDMGlobal.objPower.create Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(2).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(2).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.view) = PDMGlobal.objPower.view Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(3).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(3).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.del) = PDMGlobal.objPower.del Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(4).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(4).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.broadcast) = PDMGlobal.objPower.broadcast Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(5).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(5).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.webaccess) = PDMGlobal.objPower.webaccess Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(6).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(6).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.nowkf) = PDMGlobal.objPower.nowkf Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(7).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(7).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.download) = PDMGlobal.objPower.download Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(8).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(8).ForeColor = Color.Red
                        End If
                    End If
                Else
                    For j = 2 To Me.lvDocForm.Columns.Count - 1
                        Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        Item.SubItems(j).ForeColor = Color.Red
                    Next
                End If
            End If
        Next i

        ' Selecting the first row and loading its property rights with the row text (element 0)
        ' gives the dependent list a starting state. With no matching types, nothing is selected.
        If Me.lvDocForm.Items.Count > 0 Then
            Me.lvDocForm.Items(0).Selected = True
            Me.FillDocFormPropRightlv(Me.lvDocForm.Items(0).Text)
        End If


        ' After this line any later read of docCollection, including InitSystemDocRight, finds
        ' Nothing. The collection has to be reloaded before either routine is called again.
        Me.docCollection = Nothing
    End Sub

#End Region

#Region "InitSystemDocRight 初始化系统辅助权限"

    ''' <summary>
    ''' Fills lvChangeDoc the same way InitDocForm fills lvDocForm, but uses the "sysdoc" rights
    ''' category and keeps entries flagged DocTypeTreePower.SysDoc. It selects no row and leaves
    ''' docCollection in place. It depends on docCollection still being populated, so it must run
    ''' before InitDocForm releases it.
    ''' </summary>
    Private Sub InitSystemDocRight()
        Dim i As Integer
        Dim Item As ListViewItem
        Dim j As Integer
        Dim txtArr() As String

        ' Columns are cleared for the same reason as in InitDocForm: a re-run would otherwise
        ' stack a second set of headers.
        Me.lvChangeDoc.Columns.Clear()

        If isRepower = True Then
            ' Rights available for the "sysdoc" category replace whatever objRight held from the
            ' "formdoc" call, so the columns here can differ from those in lvDocForm.
            g_RightClass.GetRepower(objRight, "sysdoc", "", m_roleId)
        End If

        ' As in InitDocForm, an objRight with nothing past slot 0 sends control to the two-column
        ' Else branch even when isRepower is true.
        If isRepower = True And UBound(objRight) <> 0 Then
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))

            ' Builds the union of bits across all entries. Each key is added once, checked by
            ' IfColObjExist, and the order follows the checks rather than the entries.
            For i = 1 To UBound(objRight)
                If (objRight(i).objrights And PDMGlobal.objPower.create) = PDMGlobal.objPower.create Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objcreate") = False Then
                        ' The Name carries "<bit value>,<key>" so the row loop can recover the bit
                        ' from the column itself.
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.create & ",objcreate", ResourceComm.GetResourceInfo("C_create"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.view) = PDMGlobal.objPower.view Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objview") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.view & ",objview", ResourceComm.GetResourceInfo("C_view"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.del) = PDMGlobal.objPower.del Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objdelete") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.del & ",objdelete", ResourceComm.GetResourceInfo("C_delete"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.broadcast) = PDMGlobal.objPower.broadcast Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objbroadcast") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.broadcast & ",objbroadcast ", ResourceComm.GetResourceInfo("C_notice"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.webaccess) = PDMGlobal.objPower.webaccess Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objwebaccess") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.webaccess & ",objwebaccess", ResourceComm.GetResourceInfo("C_favorites"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.nowkf) = PDMGlobal.objPower.nowkf Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objnowkf") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.nowkf & ",objnowkf", ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If

                If (objRight(i).objrights And PDMGlobal.objPower.download) = PDMGlobal.objPower.download Then
                    If Me.IfColObjExist(Me.lvChangeDoc, "objdownload") = False Then
                        Me.lvChangeDoc.Columns.Add(PDMGlobal.objPower.download & ",objdownload", ResourceComm.GetResourceInfo("C_download"), CInt(TwipsToPixelsX(1000)))
                    End If
                End If
            Next
        ElseIf isRepower = False Then
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_create"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_view"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_delete"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_notice"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_favorites"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_derictcheckin"), CInt(TwipsToPixelsX(1000)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_download"), CInt(TwipsToPixelsX(1000)))
        Else
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidStyle"), CInt(TwipsToPixelsX(1600)))
            Me.lvChangeDoc.Columns.Add(ResourceComm.GetResourceInfo("C_oidName"), CInt(TwipsToPixelsX(1400)))
        End If

        ' Old rows are removed so the list reflects only the types matched in this pass.
        Me.lvChangeDoc.Items.Clear()

        ' Uses the same docCollection as InitDocForm but filters on the SysDoc bit of element 2.
        ' An entry carrying both bits appears in both lists.
        For i = 1 To Me.docCollection.Count
            If (CLng(CType(Me.docCollection.Item(i), String())(2)) And PDMGlobal.DocTypeTreePower.SysDoc) = PDMGlobal.DocTypeTreePower.SysDoc Then
                Item = Me.lvChangeDoc.Items.Add(CType(Me.docCollection(i), String())(0))
                Item.SubItems.Add(CType(Me.docCollection(i), String())(1))
                ' Set after the name cell is added. The per-cell colours assigned below are used
                ' because item style no longer overrides the sub items.
                Item.UseItemStyleForSubItems = False

                ' The same GetRoleRight lookup as in InitDocForm, keyed by element 0, and stored
                ' in the shared power field.
                power = g_RightClass.GetRoleRight(m_roleId, CType(Me.docCollection.Item(i), String())(0))
                If power > 0 Then
                    If isRepower = True And UBound(objRight) <> 0 Then
                        ' Index j matches the column index because the item text and name already
                        ' occupy sub items 0 and 1.
                        For j = 2 To Me.lvChangeDoc.Columns.Count - 1
                            txtArr = Split(Me.lvChangeDoc.Columns(j).Name, ",")
                            ' Yes only when power, converted to Short, contains every bit named by
                            ' the column; otherwise No in red.
                            If (CShort(power) And CShort(txtArr(0))) = CShort(txtArr(0)) Then
                                Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                                Item.SubItems(j).ForeColor = Color.Black
                            Else
                                Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                                Item.SubItems(j).ForeColor = Color.Red
                            End If
                        Next
                    ElseIf isRepower = False Then
                        If (CShort(power) And PDMGlobal.objPower.create) = PDMGlobal.objPower.create Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(2).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(2).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.view) = PDMGlobal.objPower.view Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(3).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(3).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.del) = PDMGlobal.objPower.del Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(4).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(4).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.broadcast) = PDMGlobal.objPower.broadcast Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(5).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(5).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.webaccess) = PDMGlobal.objPower.webaccess Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(6).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(6).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.nowkf) = PDMGlobal.objPower.nowkf Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(7).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(7).ForeColor = Color.Red
                        End If

                        If (CShort(power) And PDMGlobal.objPower.download) = PDMGlobal.objPower.download Then
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_yes"))
                            Item.SubItems(8).ForeColor = Color.Black
                        Else
                            Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                            Item.SubItems(8).ForeColor = Color.Red
                        End If
                    End If
                Else
                    ' A zero or negative mask marks every permission column No. The loop bound
                    ' follows the real column count, including the two-column layout, where it
                    ' does nothing.
                    For j = 2 To Me.lvChangeDoc.Columns.Count - 1
                        Item.SubItems.Add(ResourceComm.GetResourceInfo("M_no"))
                        Item.SubItems(j).ForeColor = Color.Red
                    Next
                End If
            End If
        Next i

    End Sub

#End Region

End Class
