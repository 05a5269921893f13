// Requested by importer (006 import screens). Nothing to compile here: a change to an existing stand-in class, for
// its owner (Part2/XtraGridGridView.cs).
//
// 1. xGDC450011.Designer.vb sets  Me.ValidateFilesGridView.GroupCount = 1  (as DevExpress allows: the number of
//    columns the view is grouped by). GridView.GroupCount is get-only today (BC30526); it needs a setter.
