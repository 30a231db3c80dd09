' On load, lists each part linked to document Id: part id, part version, name, document version
' and type name, ordered by part id. Id must be set before the form is shown.
Imports Evvovo.FenmeNo.DEL.Common

''' <summary>
''' 图档关联：列出与文档 Id 关联的零件（parttodoc）
''' </summary>
Public Class FrmRelationDocs
    Public Id As String
    Public DocTypeId As String

    Private Sub FrmRelationDocs_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The left join keeps links whose part revision row is missing, and those rows show an
        ' empty name.
        Dim cmd As System.Data.Common.DbCommand = AccessDatabase.GetSqlStringCommand( _
            "select t.PartID,t.partVersion,r.name,t.DocVersion,t.typename from parttodoc t left join partrevision r on r.id=t.PartID and r.version=t.partVersion where t.docID=@docid order by t.PartID")
        AccessDatabase.AddInParameter(cmd, "@docid", DbType.String, CObj(Id))
        For Each dr As DataRow In AccessDatabase.ExecuteDataSet(cmd).Tables(0).Rows
            Dim item As ListViewItem = LvParts.Items.Add(dr("PartID").ToString)
            item.SubItems.Add(dr("partVersion").ToString)
            item.SubItems.Add(dr("name").ToString)
            item.SubItems.Add(dr("DocVersion").ToString)
            item.SubItems.Add(dr("typename").ToString)
        Next
        Me.Text = "图档关联 " & Id
    End Sub
End Class
