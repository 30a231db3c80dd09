' Gathers the property definitions of a part class into one collection keyed by property name,
' reading partrevision, then parttopart, then the given class, and finally adding holder taken
' from partmaster.
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>
''' 零件属性：零件版本(partrevision)、装配关系(parttopart)及零件分类自身的属性
''' </summary>
Public Class PartProperty

    ''' <summary>
    ''' 根据零件类id获取零件所属类所有的属性集合(ClassProperty，以属性名为键)
    ''' </summary>
    Public Shared Function GetPartProperty(ByVal partClass As String) As Collection
        Dim colProperty As New Collection
        For Each clsId As String In New String() {"partrevision", "parttopart", partClass}
            Dim classProps As New ColProperties
            classProps.ClsId = clsId
            classProps.ClassprosInitialize()
            For Each prop As ClassProperty In classProps
                ' Earlier classes win: a name already present is skipped, since Collection.Add
                ' with an existing key throws.
                If Not colProperty.Contains(prop.Name) Then colProperty.Add(prop, prop.Name)
            Next
        Next
        ' 检出者在零件主记录(pmaster)中，零件的查询都把它连同 partrevision 取出，调用者按 partrevision 的属性 holder 读取
        ' (PDMPart.IsEditable、零件列表的 holder 列)
        Dim master As New ColProperties
        master.ClsId = "partmaster"
        master.ClassprosInitialize()
        master("holder").ClsId = "partrevision"
        If Not colProperty.Contains("holder") Then colProperty.Add(master("holder"), "holder")
        Return colProperty
    End Function
End Class
