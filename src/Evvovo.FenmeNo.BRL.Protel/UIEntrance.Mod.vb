' Reads a comma-separated Protel extraction template into shared state: the title-block size, the
' locating text with its offset, the block marker text, and the list of title-block items. Blank
' lines are skipped, and the first field of each line chooses how the line is read.
Imports System.IO
Imports System.Drawing

Partial Public Class UIEntrance

    ''' <summary>
    ''' 解析Protel提取模板（ProtelImport_structure.mod），得到标题栏大小、定位文本、标题栏块标识和标题栏项目。
    ''' 模板为文本文件，每行一项，逗号分隔，坐标为图纸单位：
    '''   SIZE,宽,高                      标题栏大小
    '''   LOCATE,定位文本,x,y             定位文本，x,y为标题栏左下角相对定位文本所在格子左下角的偏移
    '''   BLOCK,标题栏块标识文本          有此行时按块标识定位，项目坐标相对于该文本
    '''   项目名,左下x,左下y,右上x,右上y  标题栏项目
    ''' </summary>
    ''' <param name="modPath">mod文件的完整路径</param>
    Private Shared Sub ParseMod(ByVal modPath As String)
        ' All four shared results are reset first, so a second call never keeps items or settings
        ' from an earlier template.
        lstTBItems = New ArrayList()
        tbSize = Size.Empty
        locTxtInfo = Nothing
        blockTitleAttr = ""
        If Not File.Exists(modPath) Then
            Throw (New Exception("Protel提取模板文件" & modPath & "不存在，请检查是否正确部署该文件。"))
        End If
        ' The file is decoded as gb2312, so Chinese item names and locating text must be saved in
        ' that encoding.
        For Each line As String In File.ReadAllLines(modPath, System.Text.Encoding.GetEncoding("gb2312"))
            Dim f() As String = line.Split(","c)
            If line.Trim() = "" Then
                Continue For
            End If
            ' Keywords are matched after trimming and upper-casing, so "size" and " SIZE" both
            ' work; any other first field becomes an item name.
            Select Case f(0).Trim().ToUpper()
                Case "SIZE"
                    ' A non-numeric or missing coordinate makes CInt or the index throw, and
                    ' parsing stops partway through the file.
                    tbSize = New Size(CInt(f(1)), CInt(f(2)))
                Case "LOCATE"
                    locTxtInfo = New BasicProtel99API.ImpModItem()
                    locTxtInfo.strName = f(1).Trim()
                    locTxtInfo.pLeftBottom = New Point(CInt(f(2)), CInt(f(3)))
                Case "BLOCK"
                    blockTitleAttr = f(1).Trim()
                Case Else
                    Dim item As New BasicProtel99API.ImpModItem()
                    item.strName = f(0).Trim()
                    item.pLeftBottom = New Point(CInt(f(1)), CInt(f(2)))
                    item.pRightTop = New Point(CInt(f(3)), CInt(f(4)))
                    lstTBItems.Add(item)
            End Select
        Next
    End Sub

End Class
