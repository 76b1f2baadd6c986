<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class TablaResumen
    Inherits System.Windows.Forms.UserControl

    'UserControl reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(TablaResumen))
        Me.DGV_Tabla = New System.Windows.Forms.DataGridView()
        Me.SuspendLayout()
        '
        'DGV_Tabla
        '
        resources.ApplyResources(Me.DGV_Tabla, "DGV_Tabla")
        Me.DGV_Tabla.AllowUserToAddRows = False
        Me.DGV_Tabla.ReadOnly = True
        Me.DGV_Tabla.Name = "DGV_Tabla"
        '
        'TablaResumen
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DGV_Tabla)
        Me.Name = "TablaResumen"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DGV_Tabla As System.Windows.Forms.DataGridView

End Class
