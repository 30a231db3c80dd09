' Manages folder type records in the foldertype table. Saving a type also registers a class named
' "ProductFolder__" plus the id: its classprops rows are copied from the base class
' 'ProductFolder' and a classes row is added. Deleting removes the same three sets of rows. Both
' run inside AccessDatabase's global transaction and roll it back on failure. GetFolderMaxId gives
' the highest existing id for a type, or a seed built from the type number.
Imports System.Data.OleDb
Imports System.Globalization
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.Common.Data
Public Class FolderType

    Public Function GetFolderMaxId(ByVal folderType As Integer) As Integer
        Dim sSQL As String = "select max(id) from foldertype where type=" & folderType
        Dim temp As Integer
        Dim odr As New BaseDataReader(sSQL)
        If odr.Read Then
            If IsDBNull(odr.Item(0)) Then
                ' The seed is the type followed by "00001", so type 3 gives 300001. A type of
                ' 30000 gives "3000000001", which is too large for Integer and throws
                ' OverflowException.
                temp = CInt(folderType & "00001")
            Else
                ' Returns the current maximum as it is, without adding one.
                temp = CInt(odr.Item(0))
            End If
        Else
            temp = CInt(folderType & "00001")
        End If
        odr.Close()
        Return temp
    End Function

    '功能:根据id获取文件夹信息 名称和备注
    '输入:
    '   id string foldertype表的主键
    Public Function GetFolderInfo(ByVal id As String) As Collection
        Dim sSQL As String
        Dim folderTypeInfo As New Collection
        ' A non-numeric id throws before any query runs.
        Dim idValue As Long = Long.Parse(id, NumberStyles.Integer, CultureInfo.InvariantCulture)
        sSQL = "select name,remark from foldertype where id = " & idValue.ToString(CultureInfo.InvariantCulture) & ""
        Dim odr As New BaseDataReader(sSQL)
        While odr.Read
            ' The values are stored under the keys "name" and "remark". If a second row came back,
            ' the repeated key would make Add throw. If no row matches, the collection is empty.
            folderTypeInfo.Add(odr.Item(0), "name")
            folderTypeInfo.Add(odr.Item(1), "remark")
        End While
        odr.Close()
        Return folderTypeInfo
    End Function

    '功能:根据标识获取文件夹类型
    '输入: type 文件夹标识
    '输出: 文件夹类型列表 (id, name)
    Public Function GetFolderType(ByVal type As Integer) As Collection
        Dim sSQL As String
        Dim temp As Collection
        Dim FolderTypetemp As New Collection
        sSQL = "select id,name from foldertype where type = " & type
        Dim odr As New BaseDataReader(sSQL)
        While odr.Read
            temp = New Collection
            ' Each item is an inner Collection whose item 1 is the id and item 2 is the name,
            ' since Collection is 1-based.
            temp.Add(odr.Item(0))
            temp.Add(odr.Item(1))
            FolderTypetemp.Add(temp)
        End While
        odr.Close()
        Return FolderTypetemp
    End Function

    '功能：检验文件夹名称是否重复
    '参数： name string 文件夹名称 type string 文件夹标识
    Public Function FolderTypeNameIsExist(ByVal name As String, ByVal type As Integer) As Boolean
        ' Names are compared only within one type, so the same name under another type does not
        ' count.
        Dim sSQL As String = "select name from foldertype where name='" & SqlText(name) & "' and type = " & type
        Dim odr As New BaseDataReader(sSQL)
        If odr.HasRows Then
            FolderTypeNameIsExist = True
        Else
            FolderTypeNameIsExist = False
        End If
        odr.Close()
    End Function

    Public Function SaveFolderType(ByVal id As String, ByVal name As String, ByVal type As Integer, ByVal remark As String) As Boolean
        Dim sSQL As String
        Dim class_ As String
        AccessDatabase.StartGlobalTransaction()
        Try
            sSQL = "insert into foldertype(id,name,type,remark) values('" & SqlText(id) & "','" & SqlText(name) & "'," & type & ",'" & SqlText(remark) & "')"
            AccessDatabase.ExecuteNonQuery(sSQL)
            ' The class name uses the raw id, so id "300002" gives "ProductFolder__300002".
            ' DeleteFolderType builds the same name to remove it.
            class_ = "ProductFolder__" & id
            ' A property row is copied when attr has bit 1, 2 or 4 set. For example, attr 6 is
            ' copied and attr 8 is not.
            sSQL = "insert into classprops (Class,Prop,Name,dataType,Length,defaultValue,Attr,Remark,DispIndex,InputParam,pdmnull,width,height,gridname,attrgroup,IsOnly) select '" & SqlText(class_) & "',prop,name,datatype,length,defaultvalue,attr,remark,dispindex,inputparam,pdmnull,width,height,gridname,attrgroup,IsOnly from classprops where class='ProductFolder' and ((attr band 1) =1 or (attr band 2)=2 or (attr band 4) = 4)"
            AccessDatabase.ExecuteNonQuery(sSQL)
            sSQL = "insert into classes(id,name,attr,proptable,propdb) values('" & SqlText(class_) & "','" & SqlText(name) & "',1,'prdfolder','pdm2010')"
            AccessDatabase.ExecuteNonQuery(sSQL)
            AccessDatabase.CommitGlobalTransaction()
            Return True
        Catch exp As Exception
            ' Because the exception is rethrown after the rollback, callers get either True or an
            ' exception, never False.
            AccessDatabase.RollbackGlobalTransaction()
            SaveFolderType = False
            Throw (exp)
        End Try
    End Function

    '功能:更新数据类型
    '注意 类型属性不能更新 只能更新名称和备注
    Public Function UpdateFolderType(ByVal id As String, ByVal name As String, ByVal remark As String) As Boolean
        Dim sSQL As String
        Try
            ' Only name and remark change. An id that does not parse as an integer throws
            ' FormatException, which is rethrown.
            sSQL = "update FolderType set name='" & SqlText(name) & "',remark='" & SqlText(remark) & "'" & " where id=" & Long.Parse(id, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture)
            AccessDatabase.ExecuteNonQuery(sSQL)
            Return True
        Catch exp As Exception
            UpdateFolderType = False
            Throw (exp)
        End Try
    End Function

    '功能:删除FolderType 表中的某记录
    '输入 id int folderType 主键值
    Public Function DeleteFolderType(ByVal id As Integer) As Boolean
        AccessDatabase.StartGlobalTransaction()
        Try
            Dim sSQL As String
            sSQL = "delete from FolderType where id=" & id
            AccessDatabase.ExecuteNonQuery(sSQL)
            Dim class_ As String
            class_ = "ProductFolder__" & id
            ' Removes the class rows that SaveFolderType created for this id, in the same
            ' transaction as the foldertype row, so all three deletions commit or roll back
            ' together.
            sSQL = "delete from classprops where class='" & class_ & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
            sSQL = "delete from classes where id='" & class_ & "'"
            AccessDatabase.ExecuteNonQuery(sSQL)
            AccessDatabase.CommitGlobalTransaction()
            Return True
        Catch exp As Exception
            AccessDatabase.RollbackGlobalTransaction()
            DeleteFolderType = False
            Throw (exp)
        End Try

    End Function

    '功能:转义SQL字符串中的单引号
    Private Shared Function SqlText(ByVal value As String) As String
        ' Nothing becomes the empty literal ''.
        If value Is Nothing Then Return ""
        Return value.Replace("'", "''")
    End Function

End Class
