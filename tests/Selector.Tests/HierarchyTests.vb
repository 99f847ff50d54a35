''' <summary>
''' Hierarchy node selection: hierarchies of a characteristic, the top nodes and a node's children.
''' </summary>
<Collection("Server")>
Public Class HierarchyTests

    <Fact>
    Public Sub NodesOfAHierarchyAndTheirChildren()
        Using New SelectorServer
            Dim lContext As SelContext = SelectorServer.Context(SELTCaller.QueryDefinition, "0COUNTRY")
            ' The loaded hierarchies go into the selection object's own Hierarchies collection,
            ' and exactly one is expected for 0COUNTRY.
            lContext.ValueSource.LoadHierarchies("0COUNTRY", lContext.SelectionObject.Hierarchies)
            Assert.Equal(1, lContext.SelectionObject.Hierarchies.Count)
            Dim lHierarchy As ISelHierarchy = lContext.SelectionObject.Hierarchies(0)
            ' The top nodes are not returned; they land in ValueSource.HierNodeValues, which lTop
            ' then reads.
            lContext.ValueSource.LoadHierNodes(lContext.SelectionObject, lHierarchy, Nothing)
            Dim lTop As ISelHierNodeValues = lContext.ValueSource.HierNodeValues
            Assert.Equal(2, lTop.Count)
            Assert.True(lTop(0).HasChildren)
            ' Children are loaded for the second top node and are read back through that node's
            ' Children.
            lContext.ValueSource.LoadChildNodes(lContext.SelectionObject, lTop(1), Nothing)
            Assert.Equal(2, lTop(1).Children.Count)
            Assert.Equal("United States", lTop(1).Children(0).LongText)
        End Using
    End Sub

End Class
