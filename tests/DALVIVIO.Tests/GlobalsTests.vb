Imports DevComponents.AdvTree
Imports Invoicing.Support

Public Class GlobalsTests

    <Fact>
    Public Sub Round5_rounds_to_five_cents_with_midpoints_to_even()
        ' The culture is switched so the expected strings keep "." as the decimal separator and
        ' "," as the group separator. The Finally puts the saved culture back, so later tests on
        ' this thread are not affected.
        Dim culture = Threading.Thread.CurrentThread.CurrentCulture
        Threading.Thread.CurrentThread.CurrentCulture = Globalization.CultureInfo.InvariantCulture
        Try
            ' 12.37 lies 0.02 from 12.35 and 0.03 from 12.40, so it goes down; the result text
            ' carries two decimals.
            Assert.Equal("12.35", Globals.Round5("12.37"))
            ' 999.99 rounds up past a thousand, which brings in the invariant group separator.
            Assert.Equal("1,000.00", Globals.Round5("999.99"))
            ' 0.125 doubles to 0.25, which the default rounding takes to the even 0.2, where
            ' SwissCommercialRound gives 0.15.
            Assert.Equal("0.10", Globals.Round5("0.125"))
            Assert.Throws(Of InvalidCastException)(Function() Globals.Round5("abc"))
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = culture
        End Try
    End Sub

    <Fact>
    Public Sub Commercial_roundings_send_midpoints_away_from_zero()
        ' Both midpoints go away from zero: 0.125 goes up to 0.15 and -1.025 goes down to -1.05.
        Assert.Equal(0.15D, Globals.SwissCommercialRound(0.125D))
        Assert.Equal(-1.05D, Globals.SwissCommercialRound(-1.025D))
        ' 1.024 is below the midpoint 1.025, so it goes down to 1.00.
        Assert.Equal(1D, AppGlobals.RoundToNearestFiveCents(1.024D))
        Assert.Equal(-1.05D, AppGlobals.RoundToNearestFiveCents(-1.025D))
        ' The largest decimal cannot go through this rounding without leaving the decimal range.
        Assert.Throws(Of OverflowException)(Function() AppGlobals.RoundToNearestFiveCents(Decimal.MaxValue))
    End Sub

    <Fact>
    Public Sub RoundToNearestHalf_computes_half_steps()
        ' The format is a hidden string, which stays empty here: only the computed value is compared.
        Assert.Equal(12.35.ToString(""), AppGlobals.RoundToNearestHalf("12.37"))
        Assert.Throws(Of InvalidCastException)(Function() AppGlobals.RoundToNearestHalf(""))
    End Sub

    ''' <summary>
    ''' Tag 3 occurs twice: once as the grandchild under root 1 and child 2, and once as a second
    ''' root after root 1.
    ''' </summary>
    Private Shared Function Tree() As NodeCollection
        Dim root As New Node With {.Tag = 1}
        Dim child As New Node With {.Tag = 2}
        child.Nodes.Add(New Node With {.Tag = 3})
        root.Nodes.Add(child)
        Dim nodes As New NodeCollection
        nodes.Add(root)
        nodes.Add(New Node With {.Tag = 3})
        Return nodes
    End Function

    <Fact>
    Public Sub FindNode_searches_depth_first_parent_before_children()
        Dim t = Tree()
        ' Assert.Same demands the grandchild object itself, so the search must finish root 1's
        ' subtree before it reaches the second root.
        Assert.Same(t(0).Nodes(0).Nodes(0), Globals.FindNode(t, 3, ""))
        Assert.Same(t(0).Nodes(0).Nodes(0), AppGlobals.FindNodeByTag(t, 3, ""))
        ' A tag that matches nothing and an empty collection both give Nothing.
        Assert.Null(Globals.FindNode(Tree(), 9, ""))
        Assert.Null(AppGlobals.FindNodeByTag(New NodeCollection, 1, ""))
    End Sub
End Class
