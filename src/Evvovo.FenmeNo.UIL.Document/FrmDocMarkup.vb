' Shows a document's or part's properties read-only during workflow review. Load binds curOBJ to
' the data control in view mode and sets the title from the object id and version. Viewing the
' file and adding an annotation both pass ObjId, docTypeID and that version onward.
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports Evvovo.FenmeNo.UIL.View
Imports Evvovo.FenmeNo.UIL.WorkFlow

''' <summary>
''' 流程中批阅文档（或零件）：属性只读显示，可浏览文件，可在当前步骤填写文本批注。
''' </summary>
Public Class FrmDocMarkup
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm

    ''' <summary>
    ''' The caller must set curOBJ before the form loads, because Load and every button read its
    ''' "version" property and its id property.
    ''' </summary>
    Public curOBJ As ColProperties
    Public docTypeID As String
    ''' <summary>查看已签批注：打开窗体时即显示文本批注</summary>
    Public isPostil As Boolean
    Public wkfIns As String
    Public wkfStepIns As String
    ''' <summary>
    ''' Selects part handling: ObjId reads "id" and the view button opens the part viewer.
    ''' </summary>
    Public isPart As Boolean

    Private Sub FrmDocMarkup_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        DataObjectControl1.curOBJ = curOBJ
        DataObjectControl1.Operate = PDMGlobal.OpType.View
        DataObjectControl1.IsPart = isPart
        DataObjectControl1.InitInputControls()
        Me.Text = ObjId() & "," & curOBJ("version").Value.ToString
        ' Annotating needs a workflow instance. In VB a Nothing string equals "", so an unset
        ' wkfIns also disables the button.
        ToolStripButtonPostil.Enabled = (wkfIns <> "")
        ' isPostil on its own does nothing without a workflow instance, so the auto-open matches
        ' the button's enabled state.
        If isPostil And wkfIns <> "" Then ToolStripButtonPostil_Click(sender, e)
    End Sub

    Private Function ObjId() As String
        ' IIf returns Object, hence ToString. For a part this reads curOBJ("id"), otherwise
        ' curOBJ("oid").
        Return curOBJ(IIf(isPart, "id", "oid").ToString).Value.ToString
    End Function

    Private Sub ToolStripButtonView_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonView.Click
        If isPart Then
            PDMView.PartViewWithPDMBrowser(docTypeID, ObjId(), curOBJ("version").Value.ToString)
        Else
            PDMView.DocViewWithPDMBrowser(docTypeID, ObjId(), curOBJ("version").Value.ToString)
        End If
    End Sub

    Private Sub ToolStripButtonPostil_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonPostil.Click
        WorkFlowEditor.CallTextPostil(ObjId(), wkfIns, wkfStepIns, docTypeID, curOBJ("version").Value.ToString, Me)
    End Sub

    Private Sub ToolStripButtonExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolStripButtonExit.Click
        Me.Close()
    End Sub
End Class
