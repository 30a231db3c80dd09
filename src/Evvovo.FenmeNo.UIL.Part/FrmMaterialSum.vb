' Shows the total weight and total price of a part's child items and lists every child left out of
' either total. The caller must set sumInfo and partName before the form loads, because Load reads
' both and then calls Fillinfo. Fillinfo adds each child's weight and price, multiplied by its
' quantity, and collects messages about missing or zero values.
Option Explicit On
Option Strict Off
Imports Evvovo.FenmeNo.Common.Resource
Imports Evvovo.FenmeNo.Common.Message


Public Class FrmMaterialSum
    Inherits Evvovo.FenmeNo.BRL.UserControl.CustomForm
    ''' <summary>
    ''' Each item is a Collection keyed "pdm_report_sum" (quantity), "weight", "price" and
    ''' "thitobjectId". If this is Nothing, both totals show 0.
    ''' </summary>
    Public sumInfo As Collection
    Public partName As String


    Private Sub FrmMaterialSum_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        listPro.Items.Clear()
        lblPart.Text = partName
        ' Centres the caption and part-name labels as a pair in GroupBox1 with a 1-pixel gap; for
        ' example, widths 301, 100 and 60 give Left = 70.
        lblPartInfo.Left = (GroupBox1.Width - lblPartInfo.Width - lblPart.Width - 1) / 2
        lblPart.Left = lblPartInfo.Left + lblPartInfo.Width + 1
        listPro.ForeColor = Color.Red
        Fillinfo()
    End Sub


    Private Sub Fillinfo()
        listPro.Items.Clear()
        If sumInfo Is Nothing Then
            lblWeight.Text = "0"
            lblPrice.Text = "0"
            Exit Sub
        End If

        Dim tempcol As New Collection
        Dim tempcol1 As New Collection
        Dim rowInfo As Collection
        Dim sumW As Double
        Dim sumP As Double


        For i As Integer = 1 To sumInfo.Count
            rowInfo = New Collection
            rowInfo = CType(sumInfo.Item(i), Collection)
            ' A DBNull or zero quantity leaves the child out of both totals. Otherwise the
            ' quantity multiplies each value, so weight 2.5 with quantity 4 adds 10.
            If Not (IsDBNull(rowInfo.Item("pdm_report_sum"))) AndAlso CDbl(rowInfo.Item("pdm_report_sum")) <> 0 Then
                If IsDBNull(rowInfo.Item("weight")) = True Then
                    listPro.Items.Add("编号是:" + rowInfo("thitobjectId").ToString + "的子件的<<重量>>没有录入,未参与<<总重>>的计算!")
                ElseIf rowInfo("weight").ToString = "" Then
                    listPro.Items.Add("编号是:" + rowInfo("thitobjectId").ToString + "的子件的<<重量>>没有录入,未参与<<总重>>的计算!")
                Else
                    sumW = sumW + CDbl(rowInfo("weight")) * CDbl(rowInfo("pdm_report_sum"))

                End If

                If IsDBNull(rowInfo.Item("price")) = True Then
                    tempcol1.Add("编号是:" + rowInfo("thitobjectId").ToString + "的子件的<<价格>>没有录入,未参与<<总价>>的计算!")
                ElseIf rowInfo("price").ToString = "" Then
                    tempcol1.Add("编号是:" + rowInfo("thitobjectId").ToString + "的子件的<<价格>>没有录入,未参与<<总价>>的计算!")
                Else
                    sumP = sumP + CDbl(rowInfo("price")) * CDbl(rowInfo("pdm_report_sum"))
                End If

            Else
                tempcol.Add("编号是:" + rowInfo("thitobjectId").ToString + "的子件的<<数量>>是零,未参与<<总重>>及<<总价>>的计算!")
            End If

        Next
        ' Missing-weight messages go into the list during the loop, so the list shows them first,
        ' then missing-price messages, then zero-quantity messages.
        If tempcol1.Count > 0 Then
            For i As Integer = 1 To tempcol1.Count
                listPro.Items.Add(tempcol1.Item(i))
            Next
        End If
        If tempcol.Count > 0 Then
            For i As Integer = 1 To tempcol.Count
                listPro.Items.Add(tempcol.Item(i))
            Next
        End If
        lblWeight.Text = sumW
        lblPrice.Text = sumP
    End Sub

    Private Sub btnExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnExit.Click
        Me.Close()
    End Sub
End Class
