<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Observados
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Observados))
        Me.GB_Observados = New System.Windows.Forms.GroupBox()
        Me.LB_Observados = New System.Windows.Forms.ListBox()
        Me.BT_Anyadir = New System.Windows.Forms.Button()
        Me.GB_Observados.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Observados
        '
        resources.ApplyResources(Me.GB_Observados, "GB_Observados")
        Me.GB_Observados.Controls.Add(Me.LB_Observados)
        Me.GB_Observados.Controls.Add(Me.BT_Anyadir)
        Me.GB_Observados.TabStop = False
        Me.GB_Observados.Name = "GB_Observados"
        '
        'LB_Observados
        '
        resources.ApplyResources(Me.LB_Observados, "LB_Observados")
        Me.LB_Observados.FormattingEnabled = True
        Me.LB_Observados.Name = "LB_Observados"
        '
        'BT_Anyadir
        '
        resources.ApplyResources(Me.BT_Anyadir, "BT_Anyadir")
        Me.BT_Anyadir.UseVisualStyleBackColor = True
        Me.BT_Anyadir.Name = "BT_Anyadir"
        '
        'Charter_Observados
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_Observados)
        Me.Name = "Charter_Observados"
        Me.GB_Observados.ResumeLayout(False)
        Me.GB_Observados.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_Observados As System.Windows.Forms.GroupBox
    Friend WithEvents LB_Observados As System.Windows.Forms.ListBox
    Friend WithEvents BT_Anyadir As System.Windows.Forms.Button

End Class
