' Bumps document version numbers on part-to-document links for each entry in the supplied
' collection. An entry whose status is "检出" only has its docversion incremented in place. An entry
' flagged dopart "yes" first gets a new part revision: the old revision is marked status 0, a copy
' is inserted at version+1 with status 1, and configuration conditions and file links are copied.
' Only then is docversion incremented on the new version's link. Any other entry gets the same
' in-place increment as "检出".
Imports Evvovo.FenmeNo.BRL.Document
Imports Evvovo.FenmeNo.BRL.Common
Imports Evvovo.FenmeNo.DEL.Document
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.BRL.GlobalDefine
Imports Evvovo.FenmeNo.DEL.ViewType
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Declare
Imports Evvovo.FenmeNo.BRL.Configuration
Imports Evvovo.FenmeNo.DEL.Part
Imports Evvovo.FenmeNo.DEL.ClassProp
Imports System.Data.OleDb
Imports Evvovo.FenmeNo.DEL.SystemParameter
Imports Evvovo.FenmeNo.DEL.Rule

Partial Public Class PartCommFunc
    ''' <summary>
    ''' 处理公共的文档（如：打印配置，更改通知）
    ''' </summary>
    ''' <param name="otherPublicDocPart"></param>
    ''' <remarks></remarks>
    Public Shared Sub DoPublicDoc(ByVal otherPublicDocPart As Collection)
        Dim tempSQL As String
        Dim tempCol As New Collection
        Dim tempPartID As String
        Dim tempPartVer As Integer
        Dim tempDocID As String
        ' Each element is itself a Collection keyed by "partid", "partver", "docid" and "status";
        ' "dopart" is read only when status is not "检出".
        For Each tempCol In otherPublicDocPart
            tempPartID = tempCol.Item("partid").ToString()
            tempPartVer = CType(tempCol.Item("partver"), Integer)
            tempDocID = tempCol.Item("docid").ToString()
            If tempCol.Item("status").ToString = "检出" Then    '检出，只要更新文档版本号
                ' Single quotes are doubled before concatenation so the values stay inside the SQL
                ' string literals; the increment is relative, so repeating a call raises
                ' docversion again (3 becomes 4, then 5).
                tempSQL = "update parttodoc set docversion=docversion+1  where partid='" + tempPartID.Replace("'", "''") + "' and partversion=" + CType(tempPartVer, String) + " and docid='" + tempDocID.Replace("'", "''") + "'"
                AccessDatabase.ExecuteNonQuery(tempSQL)
            ElseIf tempCol.Item("dopart").ToString = "yes" Then
                Dim partCol As New Collection
                Dim tempPartProp As New ClassProperty
                Dim pros As New ColProperties
                ' The new revision number is always the current one plus one, e.g. partver 2
                ' yields revision 3.
                Dim tempverNew As Integer = tempPartVer + 1

                pros.ClsId = "partrevision"
                pros.ClassprosInitialize()
                Dim pro As ClassProperty
                ' Only user-defined properties of the partrevision class are collected, and both
                ' column lists below are built from this one collection in the same order, so
                ' inserted and selected columns line up.
                For Each pro In pros
                    If pro.IsUserDefine Then
                        partCol.Add(pro)
                    End If
                Next
                tempSQL = "update partrevision set status=0 where id ='" + tempPartID.Replace("'", "''") + "' and version = " + CType(tempPartVer, String)
                AccessDatabase.ExecuteNonQuery(tempSQL)
                ' The existence guard skips the insert when the new version row is already
                ' present, but the steps after it still run.
                tempSQL = "if not exists (select version from partrevision where id ='" + tempPartID.Replace("'", "''") + "' and version = " + CType(tempverNew, String) + ") insert into partrevision(id,EvvovoObjectId,supplier,name,version,status,type,"
                For Each tempPartProp In partCol
                    tempSQL = tempSQL + tempPartProp.Name + ","
                Next

                tempSQL = tempSQL + "creater,createtime) select id,EvvovoObjectId,supplier,name," + CType(tempverNew, String) + ",1,type,"


                For Each tempPartProp In partCol
                    tempSQL = tempSQL + tempPartProp.Name + ","
                Next
                ' The new row copies every listed column from the old version and takes its
                ' creator and creation time from the current user and DatNow.
                tempSQL = tempSQL + "'" + Define.g_PdmSystem.CurUser.Replace("'", "''") + "','" + DelCommFunc.DatNow() + "' from partrevision where id ='" + tempPartID.Replace("'", "''") + "' and version = " + CType(tempPartVer, String)
                AccessDatabase.ExecuteNonQuery(tempSQL)

                '拷贝零件配置
                CopyCfgCondition(tempPartID, tempPartVer, tempPartID, tempverNew, 1)

                '拷贝文件关联
                PartIncreateVer(tempPartID, tempPartVer, tempverNew)


                ' This update targets the new version number, so it changes only link rows present
                ' under that version after PartIncreateVer has run.
                tempSQL = "update parttodoc set docversion=docversion+1  where partid='" + tempPartID.Replace("'", "''") + "' and partversion=" + CType(tempverNew, String) + " and docid='" + tempDocID.Replace("'", "''") + "'"
                AccessDatabase.ExecuteNonQuery(tempSQL)
            Else
                tempSQL = "update parttodoc set docversion=docversion+1  where partid='" + tempPartID.Replace("'", "''") + "' and partversion=" + CType(tempPartVer, String) + " and docid='" + tempDocID.Replace("'", "''") + "'"
                AccessDatabase.ExecuteNonQuery(tempSQL)
            End If
        Next
    End Sub
End Class
