// Requested by configs (006 GroupCreationForm, GroupsListForm, ParametersForm).
// Nothing to compile here: these are changes to existing stand-in classes, for their owner (Part2, XtraGridGridView.cs).
//
// 1. GroupCreationForm.Designer.vb and GroupsListForm.Designer.vb set  Me.GridView1.GroupCount = 1  (group by the first
//    sorted column): GridView.GroupCount needs a setter (today it is get-only and returns 0), BC30526 'ReadOnly'.
// 2. ParametersForm.vb sets  DataView.BorderStyle = DevExpress.XtraEditors.Controls.BorderStyles.Flat  on a GridView:
//    GridView (or BaseView) needs  public DevExpress.XtraEditors.Controls.BorderStyles BorderStyle { get; set; }
//    as the Part1 controls have it.
