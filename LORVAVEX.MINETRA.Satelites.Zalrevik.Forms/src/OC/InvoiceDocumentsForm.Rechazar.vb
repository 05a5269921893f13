' Defines a user control that holds a multiline text box inside a "Motivo de Rechazo" layout
' group, docked to the top at a fixed height of 210.
Imports DevExpress.XtraLayout

Namespace OC

Public Class ResultControl
    Inherits DevExpress.XtraEditors.XtraUserControl
    ''' <summary>
    ''' This is public so code outside the control can read the typed text.
    ''' </summary>
    Public texto As New TextBox

    Public Sub New()

        ' Initializes the component.
        Dim Layout As New LayoutControl With {
                .Dock = DockStyle.Fill
            }

        texto.Multiline = True

        Dim layoutControlGroup2 As LayoutControlGroup
        layoutControlGroup2 = Layout.AddGroup("Motivo de Rechazo")
        Dim lliMotivoRechazo As LayoutControlItem
        lliMotivoRechazo = layoutControlGroup2.AddItem(String.Empty, texto)
        lliMotivoRechazo.TextVisible = False

        Me.Controls.Add(Layout)
        Me.Height = 210
        Me.Dock = DockStyle.Top

    End Sub

End Class

End Namespace
