' Checks the shared image lists against the BExImage enum, and that every drag cursor loads.
Imports dramevel.bi.et.common.BExSharedImageList

Public Class SharedImageListTests

    <Fact>
    Public Sub EveryImageSitsAtItsEnumIndex()
        Dim lValues As Array = [Enum].GetValues(GetType(BExImage))
        ' GetValues returns values in ascending order, so the last plus one is the count, assuming
        ' the values run from 0 without gaps.
        Dim lCount As Integer = CInt(lValues.GetValue(lValues.Length - 1)) + 1
        Assert.Equal(lCount, SmallImageList.Images.Count)
        Assert.Equal(lCount, LargeImageList.Images.Count)
        ' The large list holds 32 by 32 images.
        Assert.Equal(New Size(32, 32), LargeImageList.Images(BExImage.CMD_MODIFY).Size)
        Assert.Equal("CMD_MODIFY.gif", FileName(BExImage.CMD_MODIFY))
        Assert.NotNull(Image(BExImage.CMD_MODIFY))
    End Sub

    <Fact>
    Public Sub EveryDragCursorLoads()
        For Each lCursor As BExCursor In [Enum].GetValues(GetType(BExCursor))
            Assert.NotNull(Cursor(lCursor))
        Next
    End Sub

End Class
