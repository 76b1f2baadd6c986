<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormEscenario
    Inherits System.Windows.Forms.Form

    'Form reemplaza a Dispose para limpiar la lista de componentes.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FormEscenario))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CB_Escenario = New System.Windows.Forms.ComboBox()
        Me.BT_Aceptar = New System.Windows.Forms.Button()
        Me.BT_Cancelar = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'CB_Escenario
        '
        resources.ApplyResources(Me.CB_Escenario, "CB_Escenario")
        Me.CB_Escenario.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Escenario.FormattingEnabled = True
        Me.CB_Escenario.Name = "CB_Escenario"
        '
        'BT_Aceptar
        '
        resources.ApplyResources(Me.BT_Aceptar, "BT_Aceptar")
        Me.BT_Aceptar.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.BT_Aceptar.Name = "BT_Aceptar"
        Me.BT_Aceptar.UseVisualStyleBackColor = True
        '
        'BT_Cancelar
        '
        resources.ApplyResources(Me.BT_Cancelar, "BT_Cancelar")
        Me.BT_Cancelar.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.BT_Cancelar.Name = "BT_Cancelar"
        Me.BT_Cancelar.UseVisualStyleBackColor = True
        '
        'FormEscenario
        '
        Me.AcceptButton = Me.BT_Aceptar
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.BT_Cancelar
        Me.Controls.Add(Me.BT_Cancelar)
        Me.Controls.Add(Me.BT_Aceptar)
        Me.Controls.Add(Me.CB_Escenario)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormEscenario"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CB_Escenario As System.Windows.Forms.ComboBox
    Friend WithEvents BT_Aceptar As System.Windows.Forms.Button
    Friend WithEvents BT_Cancelar As System.Windows.Forms.Button
End Class
