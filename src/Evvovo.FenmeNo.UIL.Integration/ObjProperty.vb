''' <summary>
''' Holds one property as a prop key, a name and an Object value, plus helpers that render the value
''' for SQL. ValueStr gives "" for DBNull and otherwise the value's ToString; ValueStrInQuote gives
''' Null for DBNull and otherwise wraps ValueStr in single quotes with each inner quote doubled, so
''' it's becomes 'it''s'. copy builds a new instance carrying only name and value. ValueByString
''' changes no state.
''' </summary>
Public Class ObjProperty
    Private m_strProp As String
    Private m_strName As String
    Private m_varValue As Object
    '属性名
    Public Property prop() As String
        Get
            prop = m_strProp
        End Get
        Set(ByVal Value As String)
            m_strProp = Value
        End Set
    End Property

    '中文：表示属性中文名
    Public Property name() As String
        Get
            name = m_strName
        End Get
        Set(ByVal Value As String)
            m_strName = Value
        End Set
    End Property

    Public Property value() As Object
        Get
            value = m_varValue
        End Get
        Set(ByVal Value As Object)
            m_varValue = Value
        End Set
    End Property

#Region "供内部使用的属性"
    '供内部使用的属性，返回字符串，以便用SQL语句直接拼凑成更新语句，不另行处理
    Public ReadOnly Property ValueStr() As String
        Get
            If IsDBNull(m_varValue) Then
                ValueStr = ""
            Else
                ValueStr = m_varValue.ToString
            End If
        End Get
    End Property

    '返回适合插入数据库的属性值字符串，该函数与ValueStr不同
    Public Function ValueStrInQuote() As String
        If IsDBNull(m_varValue) Then
            ValueStrInQuote = "Null"
        Else
            ValueStrInQuote = "'" & Replace(ValueStr, "'", "''") & "'"
        End If
    End Function

    Public Sub ValueByString(ByVal strValue As String)

        Dim strTest As String
        Dim dtmTest As DateTime

        If strValue = "" Then Exit Sub

    End Sub

    Public Function copy() As ObjProperty
        Dim objProperty As New ObjProperty
        objProperty.name = name
        objProperty.value = value
        copy = objProperty
    End Function
#End Region


End Class
