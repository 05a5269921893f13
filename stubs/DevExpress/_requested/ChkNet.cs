// Requested by chknet (part 001, forms xCNC270010 / xCNC280010, whose designers inherit eBookGeneralRibbonForm).
// Nothing to compile here: these are changes to existing stand-in classes, for their owner (dx1, Part1).
//
// 1. The designers run  CType(Me.X, System.ComponentModel.ISupportInitialize).BeginInit() / EndInit()  on
//    ClientPanel (DevExpress.XtraEditors.PanelControl), GeneralSmallImageCollection and StatusImageCollection
//    (DevExpress.Utils.ImageCollection), RepositoryItemProgressBar1/2 and RepositoryItemPictureEdit1
//    (DevExpress.XtraEditors.Repository.RepositoryItem...): as in DevExpress, these classes need to implement
//    ISupportInitialize (empty BeginInit/EndInit are enough); today the cast throws InvalidCastException when
//    the form is built.
// 2. (Optional) ImageCollectionStreamer keeps no images, so an ImageCollection filled from a .resx ImageStream stays
//    empty (the step-status icons of 001's grid show nothing).
