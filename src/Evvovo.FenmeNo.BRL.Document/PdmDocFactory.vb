' Loads a class and its property definitions from the database into a keyed collection of
' PdmDocFactory objects, one per property, each holding display and layout settings.
' ClassprosInitialize reads the classes row for the chosen class id. It then reads the classprops
' rows for that class and for classes linked to it through ClassHierarchy, ordered by dispIndex,
' and adds one member per row keyed by its property name. Item finds members by that key or by
' index. PdmDocFactory adds size, grid and group fields, plus flag tests over the Attrib bit mask.
Imports Evvovo.FenmeNo.DEL.Common
Imports Evvovo.FenmeNo.DEL.ClassProp

''' <summary>
''' PDM中的指挥对象工厂，具有生成/指定PDM中指定的对象的功能。
''' </summary>
Public Class PdmDocFactories
	Inherits ColProperties

       ''' <summary>
       ''' 设置或取得对象类型别名
       ''' </summary>
       Private m_classname As String
       ''' <summary>
       ''' ClassprosInitialize fills this from the Name column of the matching classes row and
       ''' leaves it unchanged when no row matches.
       ''' </summary>
       Public Property ClassName() As String
           Get
               Return m_classname
           End Get
           Set(ByVal Value As String)
               m_classname = Value
           End Set
	End Property

       ''' <summary>
       ''' 通过对象属性名称返回对象的一个实例
       ''' </summary>
       ''' <remarks>
       ''' 指定集合中的一个成员:
       ''' 语句为aDocFactory = aClsProps.Item(1)
       ''' </remarks>
       Default Public ReadOnly Property Item(ByVal vntIndexKey As Object) As PdmDocFactory
           Get
               Item = CType(m_Col.Item(vntIndexKey), PdmDocFactory)
           End Get
	End Property

       ''' <summary>
       ''' 向集合中添加一个属性
       ''' </summary>
       ''' <param name="objNewMember">The object prop to add to the group.</param>
       Public Sub Add(ByRef objNewMember As PdmDocFactory)
           ' Each member is keyed by its Name, so Item can later find it by that property name.
           m_Col.Add(objNewMember, objNewMember.Name)
	End Sub


       '''<summary>
       ''' 初始化类及其属性
       '''</summary>
       Public Sub ClassprosInitialize(Optional ByVal initClassId As String = "")
           Dim drClass As Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader = Nothing
           Dim docFactory As PdmDocFactory
           Dim strSQL As String

           ' The inherited ClsId is used unless it is blank or only spaces; then initClassId is
           ' used instead, so ClsId "  " with initClassId "7" gives "7".
           Dim m_sClsID As String = CStr(IIf(Trim(ClsId) = "", initClassId, ClsId))

           Try
               ' Single quotes are doubled so that a quote inside the id stays part of the SQL
               ' literal: a'b becomes a''b.
               strSQL = "SELECT * FROM classes WHERE id = '" & Replace(m_sClsID, "'", "''") & "'"
               drClass = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)

               ' When no classes row matches, ObjsDB, ObjsTable and the class name keep their
               ' earlier values, but the properties are still loaded below.
               If drClass.Read Then
                   ObjsDB = ""
                   ObjsTable = CType(drClass.Item("propTable"), String)
                   m_classname = CType(drClass.Item("Name"), String)
               End If
               drClass.Close()

               ' Existing members are removed first, so a repeated call rebuilds the list instead
               ' of adding to it.
               Me.Clear()

               ' Gets the class's own properties and those of each class that ClassHierarchy lists
               ' as a parent of it; dispIndex sets the order of adding.
               strSQL = "SELECT * FROM classprops where class ='" & Replace(m_sClsID, "'", "''") & "' OR class IN(SELECT class FROM ClassHierarchy WHERE classChild='" & Replace(m_sClsID, "'", "''") & "') ORDER BY dispIndex"
               drClass = New Evvovo.FenmeNo.DEL.Common.Data.BaseDataReader(strSQL)

               While drClass.Read
                   docFactory = New PdmDocFactory

				' The row with dispindex 1 names the identifying field. If several rows from this
				' class and its parents have dispindex 1, the last one read wins.
				If CInt(drClass("dispindex")) = 1 Then
					ClsIdField = drClass("prop").ToString.Trim
				End If

                   docFactory.ClsId = m_sClsID
                   docFactory.ObjID = ""
                   docFactory.Name = CType(IIf(IsDBNull(drClass.Item("prop")), "", drClass.Item("prop")), String).Trim
                   docFactory.PdmAlias = CType(IIf(IsDBNull(drClass.Item("name")), "", drClass.Item("name")), String).Trim
                   ' attr, length and DispIndex have no null fallback. A null there throws, and
                   ' the error is passed on to the caller.
                   docFactory.Attrib = CType(drClass.Item("attr"), Integer)
                   docFactory.DataType = CType(IIf(IsDBNull(drClass.Item("datatype")), "", drClass.Item("datatype")), String).Trim
                   docFactory.DefaultValue = CType(IIf(IsDBNull(drClass.Item("defaultvalue")), "", drClass.Item("defaultvalue")), String).Trim
                   docFactory.Length = CType(drClass.Item("length"), Integer)
                   docFactory.DispIndex = CType(drClass.Item("DispIndex"), Integer)
                   ' Null columns fall back to defaults: pdmnull 1, width and height 100, IsOnly
                   ' 0, and an empty string for text fields.
                   docFactory.PdmNull = CType(IIf(IsDBNull(drClass.Item("pdmnull")), 1, drClass.Item("pdmnull")), Integer)
                   docFactory.Width = CType(IIf(IsDBNull(drClass.Item("width")), 100, drClass.Item("width")), Integer)
                   docFactory.Height = CType(IIf(IsDBNull(drClass.Item("height")), 100, drClass.Item("height")), Integer)
                   docFactory.GridName = CType(IIf(IsDBNull(drClass.Item("gridname")), "", drClass.Item("gridname")), String).Trim
                   docFactory.AttrGroup = CType(IIf(IsDBNull(drClass.Item("attrgroup")), "", drClass.Item("attrgroup")), String).Trim
                   docFactory.IsOnly = CType(IIf(IsDBNull(drClass.Item("IsOnly")), 0, drClass.Item("IsOnly")), Integer)
                   Me.Add(docFactory)
               End While
               drClass.Close()

           Catch ex As Exception
               Throw
           Finally
               ' Closes the reader on every exit path, including when a query or a cast throws; on
               ' a normal exit it was already closed above.
               If drClass IsNot Nothing Then drClass.Close()
           End Try

	End Sub

End Class

   ''' <summary>
   ''' PDM中的指挥对象工厂，具有生成/指定PDM中指定的对象的功能。
   ''' </summary>
   Public Class PdmDocFactory
       Inherits ClassProperty


       ''' <summary>
       ''' 高度
       ''' </summary>
       Private m_height As Integer
	''' <summary>
	''' ClassprosInitialize sets this from the height column, and to 100 when that column is null.
	''' </summary>
	Public Property Height() As Integer
		Get
			Height = m_height
		End Get
		Set(ByVal Value As Integer)
			m_height = Value
		End Set
	End Property

       ''' <summary>
       ''' 宽度
       ''' </summary>
       Private m_width As Integer
	Public Property Width() As Integer
		Get
			Width = m_width
		End Get
		Set(ByVal Value As Integer)
			m_width = Value
		End Set
	End Property

       ''' <summary>
       ''' 显示参照的名字
       ''' </summary>
       Private m_gridname As String
	Public Property GridName() As String
		Get
			GridName = m_gridname
		End Get
		Set(ByVal Value As String)
			m_gridname = Value
		End Set
	End Property

       ''' <summary>
       ''' 属性所在的组
       ''' </summary>
       Private m_attrgroup As String
	Public Property AttrGroup() As String
		Get
			AttrGroup = m_attrgroup
		End Get
		Set(ByVal Value As String)
			m_attrgroup = Value
		End Set
	End Property

	''' <summary>
	''' 是否定义只读属性
	''' </summary>
       Public Shadows Function IsFrozen() As Boolean
           ' Tests the bit of Attrib with value 8, so Attrib 9 (8+1) gives True. Shadows hides the
           ' base member of the same name, so a call through a ClassProperty reference does not
           ' reach this one.
           IsFrozen = CBool(Me.Attrib And 8)
       End Function

       ''' <summary>
       ''' 是否定义分类属性并且有分类显示列表
       ''' </summary>
       Public Function IsGenerateChk() As Boolean
           ' Tests the bit with value 16384, so Attrib 16392 (16384+8) gives True here and also
           ' from IsFrozen.
           IsGenerateChk = ((Me.Attrib And 16384) = 16384)
       End Function

       ''' <summary>
       ''' 是否定义grid属性并且有分类显示列表
       ''' </summary>
       Public Function IsGenerateGrid() As Boolean
           ' Tests the bit with value 512, so Attrib 520 gives True and Attrib 256 gives False.
           IsGenerateGrid = ((Me.Attrib And 512) = 512)
       End Function
   End Class
