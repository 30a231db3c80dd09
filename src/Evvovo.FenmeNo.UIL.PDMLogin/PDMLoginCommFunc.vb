' Shows the modal login form set up for the given login type and reports whether the user finished
' it rather than cancelling; for LT_AsSelect it also returns the form's AllCatchSet through the
' ByRef parameter.
Imports Evvovo.FenmeNo.Common.Declare

Public Class PDMLoginCommFunc

    ''' <summary>
    ''' PDM登陆
    ''' </summary>
    ''' <returns>登陆成功返回True, 否则返回False</returns>
    ''' <param name="allCatchSet">Catch特性集合,登录类型时要使用</param>
    Public Shared Function LoginOn(ByVal loginType As PDMGlobal.LoginType, ByVal isNeedAutoUpdate As Boolean, Optional ByRef allCatchSet As String = "") As Boolean
        Dim formLogin As New FrmLogin
        Try
            If (loginType = PDMGlobal.LoginType.LT_AsAdminToolSet) Then
                formLogin.MessageToolSelect = False
            Else
                formLogin.MessageToolSelect = False
            End If

            formLogin.LoginType = loginType
            formLogin.IsNeedAutoUpdate = isNeedAutoUpdate
            formLogin.TopMost = True
            ' ShowDialog blocks until the form closes; Finally disposes it, so the result is read
            ' before returning.
            formLogin.ShowDialog()
            If formLogin.DialogResult = DialogResult.Cancel Then
                Return (False)
            End If
            If (loginType = PDMGlobal.LoginType.LT_AsSelect) Then
                allCatchSet = formLogin.AllCatchSet
            End If
            Return True
        Catch ex As Exception
            Return False
        Finally
            formLogin.Dispose()
        End Try
    End Function
End Class
