' Shows the product manager form modally, returning its product ID, or an empty string if
' cancelled.
Imports System.Windows.Forms
Imports Evvovo.FenmeNo.BRL.UserControl
Public Class UilProductCommFunc
    ''' <summary>
    ''' 查找物料
    ''' </summary>
    Public Shared Function QueryProduct() As String
        Dim frmProductMgr As New FrmProductManage
        frmProductMgr.bQuery = True
        frmProductMgr.ShowDialog()
        Dim idProduct As String
        If Not frmProductMgr.bCancel Then
            idProduct = frmProductMgr.strPrdID
        Else
            idProduct = ""
        End If
        ' ShowDialog forms aren't disposed on close, so release it here.
        frmProductMgr.Dispose()
        Return idProduct
    End Function

End Class
