' Keeps associations between a left class and a right class in the FenmeNoAssociate table, with
' their property-pair mappings in FenmeNoAssociateProp. Callers set the write-only class, id and
' version properties first, and the query methods then read those fields to build their SQL. Each
' query returns a Collection with one string array per row. The create, update and delete methods
' take their values as arguments and report a failure as a message string, which is empty on
' success. Every string value joined into SQL text goes through SqlText first.
Option Explicit On 
Imports Evvovo.FenmeNo.DEL.Common.Data
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp

Public Class ClassAssociate
    Private m_assId As String '标识
    Private m_assName As String '名称
    Private m_leftClass As String  '左类名称
    Private m_rightClass As String '右类名称

    ''' <summary>
    ''' Only GetAssAttrValue reads these two fields, to load the left object; the version is used
    ''' only when the left class is PartRevision.
    ''' </summary>
    Private m_leftId As String '左类伙伴ID
    Private m_leftVer As Integer '左类伙伴版本
    Public Property AssId() As String
        Get
            Return m_assId
        End Get
        Set(ByVal Value As String)
            m_assId = Value
        End Set
    End Property

    Public Property AssName() As String
        Get
            Return m_assName
        End Get
        Set(ByVal Value As String)
            m_assName = Value
        End Set
    End Property

    Public WriteOnly Property LeftClass() As String
        Set(ByVal Value As String)
            m_leftClass = Value
        End Set
    End Property

    Public WriteOnly Property RightClass() As String
        Set(ByVal Value As String)
            m_rightClass = Value
        End Set
    End Property


    Public WriteOnly Property LeftId() As String
        Set(ByVal Value As String)
            m_leftId = Value
        End Set
    End Property

    Public WriteOnly Property LeftVer() As Integer
        Set(ByVal Value As Integer)
            m_leftVer = Value
        End Set
    End Property

    ''' <summary>
    ''' Doubles each single quote so the value stays inside its quoted SQL literal, e.g. a'b becomes
    ''' a''b.
    ''' </summary>
    Private Shared Function SqlText(ByVal value As String) As String
        Return Replace(value, "'", "''")
    End Function

    ''' <summary>
    ''' Needs LeftClass set. Returns [id, name] pairs for each class joined as right class to an
    ''' association whose left class is m_leftClass.
    ''' </summary>
    Public Function GetAssClass() As Collection
        Dim row(1) As String
        Dim assClasss As New Collection
        Dim strSql As String


        strSql = "select c.id,c.name from FenmeNoAssociate t,classes c where pdmlclass='" & SqlText(m_leftClass) & "' and t.pdmrclass=c.id"
        Dim rdr As BaseDataReader = New BaseDataReader(strSql)
        While rdr.Read()
            ' A fresh array is needed for every row, because Collection.Add stores the array
            ' reference; reusing one array would leave every entry holding the last row's values.
            ReDim row(1)
            row(0) = rdr("id").ToString()
            row(1) = rdr("Name").ToString()
            assClasss.Add(row)
        End While
        rdr.Close()
        Return assClasss
    End Function

    ''' <summary>
    ''' Needs LeftClass and RightClass set. Returns [left property, right property] pairs for that
    ''' exact left/right association.
    ''' </summary>
    Public Function GetAssAttr() As Collection
        Dim assAttrs As New Collection
        Dim row(1) As String
        Dim strSql As String
        Dim rdr As BaseDataReader


        strSql = "select p.pdmlclassprop,p.pdmrclassprop from FenmeNoAssociate a,FenmeNoAssociateProp p where a.pdmlclass='" & SqlText(m_leftClass) & "' and a.pdmrclass='" & SqlText(m_rightClass) & "' and a.pdmassid=p.pdmassid"
        rdr = New BaseDataReader(strSql)
        While rdr.Read()
            ReDim row(1)
            row(0) = rdr("pdmlclassprop").ToString()
            row(1) = rdr("pdmrclassprop").ToString()
            assAttrs.Add(row)
        End While
        rdr.Close()
        Return assAttrs

    End Function
    ''' <summary>
    ''' Loads the left object, then adds its current value of each mapped left property as a third
    ''' element. E.g. mapping (Code, PartNo) with the object's Code equal to A1 gives ["Code",
    ''' "PartNo", "A1"].
    ''' </summary>
    Public Function GetAssAttrValue() As Collection
        Dim assAttrs As New Collection
        Dim assAttrValue As New ColProperties
        Dim row(2) As String
        Dim strSql As String
        Dim rdr As BaseDataReader

        assAttrValue.ClsId = m_leftClass
        assAttrValue.ClassprosInitialize()
        ' PartRevision objects are matched by id and version together, while other classes are
        ' loaded by id alone; the integer version is joined unquoted.
        If m_leftClass = "PartRevision" Then
            assAttrValue.GetObjWhere("id='" & SqlText(m_leftId) & "' and version=" & m_leftVer)
        Else
            assAttrValue.GetObj(m_leftId)
        End If


        strSql = "select p.pdmlclassprop,p.pdmrclassprop from FenmeNoAssociate a,FenmeNoAssociateProp p where a.pdmlclass='" & SqlText(m_leftClass) & "' and a.pdmrclass='" & SqlText(m_rightClass) & "' and a.pdmassid=p.pdmassid"
        rdr = New BaseDataReader(strSql)
        ' Finally closes the reader even when a property lookup throws, and the exception still
        ' reaches the caller.
        Try
            While rdr.Read()
                ReDim row(2)
                row(0) = rdr("pdmlclassprop").ToString()
                row(1) = rdr("pdmrclassprop").ToString()
                ' A database null becomes an empty string, so the third element is always text.
                row(2) = IIf(IsDBNull(assAttrValue(row(0)).Value), "", assAttrValue(row(0)).Value).ToString
                assAttrs.Add(row)
            End While
        Finally
            rdr.Close()
        End Try
        Return assAttrs
    End Function

    ''' <summary>
    ''' Lists all associations ordered by name as trimmed [id, name, left class, right class] rows.
    ''' </summary>
    Public Function GetAssociates() As Collection
        Dim assAttrs As New Collection
        Dim row(3) As String
        Dim strSql As String
        Dim rdr As BaseDataReader


        strSql = "select * from FenmeNoAssociate  order by pdmassname"
        rdr = New BaseDataReader(strSql)
        While rdr.Read()
            ReDim row(3)
            row(0) = rdr("pdmassid").ToString().Trim()
            row(1) = rdr("pdmassname").ToString().Trim()
            row(2) = rdr("pdmlclass").ToString().Trim()
            row(3) = rdr("pdmrclass").ToString().Trim()
            assAttrs.Add(row)
        End While
        rdr.Close()
        Return assAttrs
    End Function

    ''' <summary>
    ''' An id that matches no row updates nothing and still returns an empty message.
    ''' </summary>
    Public Function UpdateAssociate(ByVal assId As String, ByVal assName As String) As String
        Dim strSql, msg As String
        Try
            strSql = "update FenmeNoAssociate set pdmassname='" & SqlText(assName) & "' where pdmassid='" & SqlText(assId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            msg = ""
        Catch ex As Exception
            msg = "更新数据关联关系错误，错误原因：" & ex.Message
        End Try
        UpdateAssociate = msg
    End Function


    ''' <summary>
    ''' Two checks run before the insert. The id must be new, compared case-insensitively because
    ''' both sides are upper-cased. The left/right pair must not already exist in that order; (B, A)
    ''' is still allowed when (A, B) exists. A failed check returns its message without inserting,
    ''' but an exception from a check query is not caught.
    ''' </summary>
    Public Function CreateAssociate(ByVal assId As String, ByVal assName As String, ByVal lClass As String, ByVal rClass As String, ByVal remark As String) As String
        Dim strSql As String
        Dim msg As String
        Dim rdr As BaseDataReader

        strSql = "select * from FenmeNoAssociate where upper(pdmassid)='" & SqlText(UCase(assId)) & "'"
        rdr = New BaseDataReader(strSql)
        If rdr.HasRows Then
            rdr.Close()
            Return "此关联标识已经存在，请修改后再保存。"
        End If
        rdr.Close()

        strSql = "select * from FenmeNoAssociate where pdmlclass='" & SqlText(lClass) & "' and pdmrclass='" & SqlText(rClass) & "'"
        rdr = New BaseDataReader(strSql)
        If rdr.HasRows Then
            rdr.Close()
            Return "此关联定义的左类、右类已经建立关联关系，不允许再次建立。"
        End If
        rdr.Close()


        Try
            strSql = "insert into FenmeNoAssociate (pdmassid,pdmassname,pdmlclass,pdmrclass,pdmremark)  values('" & SqlText(assId) & "','" & SqlText(assName) & "','" & SqlText(lClass) & "','" & SqlText(rClass) & "','" & SqlText(remark) & "')"
            AccessDatabase.ExecuteNonQuery(strSql)
            msg = ""
        Catch ex As Exception
            msg = "新建关联关系错误，错误原因：" & ex.Message
        End Try
        CreateAssociate = msg
    End Function

    Public Function DeleteAssociate(ByVal assId As String) As String
        Dim strSql As String
        Dim msg As String

        Try
            ' Both deletes share one global transaction so an association and its mappings go
            ' together; any error rolls back both and is returned as a message.
            AccessDatabase.StartGlobalTransaction()
            strSql = "delete from FenmeNoAssociate where pdmassid='" & SqlText(assId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            strSql = "delete from FenmeNoAssociateProp  where pdmassid='" & SqlText(assId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)
            AccessDatabase.CommitGlobalTransaction()

            msg = ""
        Catch ex As Exception
            AccessDatabase.RollbackGlobalTransaction()
            msg = "删除数据关联关系错误，错误原因：" & ex.Message
        End Try
        DeleteAssociate = msg
    End Function
    ''' <summary>
    ''' Has no transaction or catch, so a database error propagates to the caller. Together with
    ''' CreateAssociateProp it lets a caller replace an association's mappings.
    ''' </summary>
    Public Sub DeleteAssociateProp(ByVal assId As String)
        Dim strSql As String

            strSql = "delete from FenmeNoAssociateProp where pdmassid='" & SqlText(assId) & "'"
            AccessDatabase.ExecuteNonQuery(strSql)

     End Sub

    Public Sub CreateAssociateProp(ByVal assId As String, ByVal lProp As String, ByVal rProp As String)
        Dim strSql As String

            ' The remark column is always written as an empty string.
            strSql = "insert into FenmeNoAssociateProp(pdmassid,pdmlclassprop,pdmrclassprop,pdmremark)  values('" & SqlText(assId) & "','" & SqlText(lProp) & "','" & SqlText(rProp) & "','')"
            AccessDatabase.ExecuteNonQuery(strSql)

    End Sub

End Class
