' Checks small helpers that need no database: CustomListView.SetOrder sorting and three CommFunc
' string conversions, each against one exact expected result.
Imports Evvovo.FenmeNo.BRL.UserControl
Imports Evvovo.FenmeNo.Common.Function

Public Class DeclarationTests

    <Fact>
    Public Sub SetOrderSortsRowsByTheColumnText()
        Using lv As New CustomListView
            lv.CreateControl()
            For Each pair As String() In {New String() {"a", "zeta"}, New String() {"b", "alpha"}, New String() {"c", "Mid"}}
                lv.Items.Add(New ListViewItem(pair))
            Next
            lv.SetOrder(SortOrder.Ascending, 1)
            ' Column 1 holds "zeta", "alpha" and "Mid". The order b, c, a (alpha, Mid, zeta) means
            ' the comparison ignores case, since an ordinal one would put "Mid" before "alpha".
            Assert.Equal({"b", "c", "a"}, lv.Items.Cast(Of ListViewItem).Select(Function(i) i.Text).ToArray())
        End Using
    End Sub

    <Fact>
    Public Sub ConversionSQLTurnsWildcardsIntoLikeWildcards()
        Assert.Equal("a%b_", CommFunc.ConversionSQL("a*b?"))
    End Sub

    <Fact>
    Public Sub ReplaceAppTurnsCadCodesIntoSigns()
        ' %%c, %%P and %%d become φ, ± and °. The leading space and the trailing vbCrLf are gone
        ' from the result.
        Assert.Equal("φ10±0.1°", CommFunc.ReplaceApp(" %%c10%%P0.1%%d" & vbCrLf))
    End Sub

    <Fact>
    Public Sub FilterStrTrimsBeforeDroppingLineBreaks()
        ' Trimming first keeps the space before the line break, because the break still ends the
        ' string. Dropping the break afterwards leaves "a ".
        Assert.Equal("a ", CommFunc.FilterStr(" a " & vbCrLf))
    End Sub

End Class
