// Requested by configs (006 ImportConfigEditForm). Nothing to compile here: a change to an existing stand-in class, for its owner.
// (GridView.GroupCount setter and GridView.BorderStyle, asked for earlier, are in place: thanks.)
//
// ComboBoxEdit.SelectedIndex (Part1/Editors.cs, the ComboBox-based editor): setting an index that does not change the
// selection (e.g. SelectedIndex = 0 on an empty list, as ImportConfigEditForm_Load does when no virtual book exists)
// raises SelectedIndexChanged anyway; DevExpress keeps -1 and raises nothing, so the form's handler runs on an
// empty EditValue and shows "Object reference not set…".
