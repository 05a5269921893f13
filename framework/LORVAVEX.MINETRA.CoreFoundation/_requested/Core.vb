' Requested by core (no code: a behaviour of an existing member).
' Common.DB.FieldValue: 007's CLS_TipoComprobanteDAO.Insert/Update (first commit) pass
'     New CLS_FieldValues("EsRetencion", CType(TipoInfo.IsRetencion, String), ModEnums.FieldType.Numeric)
' i.e. the text "True"/"False" for a numeric field; CDec("False") throws, so option GAA (CLS_Zalrevik →
' VerifyDefaultCFDTypes) stops there. Please write a Boolean's text in a numeric field as 1/0, e.g. before CDec:
'     If TypeOf f.Value Is String AndAlso Boolean.TryParse(CStr(f.Value), b) Then Return If(b, 1, 0)
