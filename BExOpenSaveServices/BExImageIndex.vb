''' <summary>Indexes into BExSharedImageList.SmallImageList of the images the folder dialog shows.</summary>
Friend Enum BExImageIndex
    BExFolder = dramevel.bi.et.common.BExSharedImageList.BExImage.OT_FOLDER
    NewBExFolder = dramevel.bi.et.common.BExSharedImageList.BExImage.TLB_OSD_CREATE_FOLDER
    DeleteBExFolder = dramevel.bi.et.common.BExSharedImageList.BExImage.CMD_DELETE
    ReadingData = dramevel.bi.et.common.BExSharedImageList.BExImage.SM_LOADING
End Enum
