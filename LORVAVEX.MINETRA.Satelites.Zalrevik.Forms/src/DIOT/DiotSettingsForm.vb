Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.BusinessLayer.DIOT
Imports LORVAVEX.MINETRA.Satelites.Zalrevik.Core.EntityObjects.DIOT

Namespace DIOT
''' <summary>
''' DIOT settings, kept in ConfigurationDIOT.xml of the working directory (the file DiotForm,
''' DiotReportForm and DiotThirdPartyAccountsForm read in GetConfig): where the CFDI come from (the
''' names of CLS_DIOT_BAL.Origen), the origin of the accounts and whether ContaNET is used.
''' </summary>
Public Class DiotSettingsForm

    ''' <summary>
    ''' Loads the DIOT settings into the editors when the form opens and writes them back on save.
    ''' Load fills the origin list from the names of CLS_DIOT_BAL.Origen and reads the file into
    ''' ConfigInfo, or starts from a new default object when the file is absent. Save copies the
    ''' editors back into that same object before serializing it, so fields the form does not show
    ''' keep their loaded values. The path is CLS_ConfigDIOT_Info.FIleName with the "&lt;0&gt;"
    ''' marker removed, and both handlers use it.
    ''' </summary>
    Private ReadOnly FileName As String = CLS_ConfigDIOT_Info.FIleName.Replace("<0>", "")
    Private ConfigInfo As CLS_ConfigDIOT_Info

    Private Sub DiotSettingsForm_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Try
            FormNameBarStaticItem.Caption = Name
            OriginComboBoxEdit.Properties.Items.AddRange([Enum].GetNames(GetType(CLS_DIOT_BAL.Origen)))
            ' If Deserialize throws, the catch leaves ConfigInfo as Nothing, and the save handler
            ' covers that case by creating a new object.
            ConfigInfo = If(IO.File.Exists(FileName), CLS_ConfigDIOT_Info.Deserialize(FileName), New CLS_ConfigDIOT_Info)
            OriginComboBoxEdit.EditValue = ConfigInfo.configGeneral.OriginCFDI
            AccountsOriginTextEdit.EditValue = ConfigInfo.configGeneral.OriginCuentas
            UseContaNETCheckEdit.Checked = ConfigInfo.configGeneral.useContaNET
        Catch ex As Exception
            MessageBox.Show(String.Format("DiotSettingsForm_Load: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub SaveBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles SaveBarButtonItem.ItemClick
        Try
            If ConfigInfo Is Nothing Then ConfigInfo = New CLS_ConfigDIOT_Info
            ' Convert.ToString turns an empty selection (Nothing) into an empty string instead of
            ' failing.
            ConfigInfo.configGeneral.OriginCFDI = Convert.ToString(OriginComboBoxEdit.EditValue)
            ConfigInfo.configGeneral.OriginCuentas = AccountsOriginTextEdit.EditValue
            ConfigInfo.configGeneral.useContaNET = UseContaNETCheckEdit.Checked
            CLS_ConfigDIOT_Info.Serialize(FileName, ConfigInfo)
            MessageBox.Show("Configuración guardada.", "Información", MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' This is set only after Serialize succeeds, so a caller that shows the form modally
            ' gets OK only for a saved file, and setting it also closes that modal form; after an
            ' error the form stays open.
            DialogResult = DialogResult.OK
        Catch ex As Exception
            MessageBox.Show(String.Format("SaveBarButtonItem_ItemClick: {0}", ex.Message), "Información", MessageBoxButtons.OK, MessageBoxIcon.Warning)
        End Try
    End Sub

    Private Sub CloseBarButtonItem_ItemClick(sender As Object, e As DevExpress.XtraBars.ItemClickEventArgs) Handles CloseBarButtonItem.ItemClick
        Close()
    End Sub

End Class
End Namespace
