<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VisorAvisos
    Inherits System.Windows.Forms.UserControl

    'UserControl remplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Requerido por el Diseñador de Windows Forms
    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.LB_Mensaje = New System.Windows.Forms.Label
        Me.SuspendLayout()
        '
        'LB_Mensaje
        '
        Me.LB_Mensaje.Dock = System.Windows.Forms.DockStyle.Fill
        Me.LB_Mensaje.Font = New System.Drawing.Font("Microsoft Sans Serif", 10.0!)
        Me.LB_Mensaje.Name = "LB_Mensaje"
        Me.LB_Mensaje.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'VisorAvisos
        '
        Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Controls.Add(Me.LB_Mensaje)
        Me.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Name = "VisorAvisos"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LB_Mensaje As System.Windows.Forms.Label

End Class
