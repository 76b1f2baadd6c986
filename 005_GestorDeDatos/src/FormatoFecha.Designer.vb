<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FormatoFecha
    Inherits System.Windows.Forms.Form

    'Form remplaza a Dispose para limpiar la lista de componentes.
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
        Me.LB_Explicacion = New System.Windows.Forms.Label
        Me.LB_Formatos = New System.Windows.Forms.ListBox
        Me.BT_Aceptar = New System.Windows.Forms.Button
        Me.SuspendLayout()
        '
        'LB_Explicacion
        '
        Me.LB_Explicacion.Location = New System.Drawing.Point(12, 9)
        Me.LB_Explicacion.Name = "LB_Explicacion"
        Me.LB_Explicacion.Size = New System.Drawing.Size(276, 45)
        Me.LB_Explicacion.TabIndex = 0
        Me.LB_Explicacion.Text = "Las primeras columnas de la tabla son etiquetas. Indique qué representan:"
        '
        'LB_Formatos
        '
        Me.LB_Formatos.Items.AddRange(New Object() {"Texto", "Año", "Mes y año", "Día, mes y año", "Semana", "Mes"})
        Me.LB_Formatos.Location = New System.Drawing.Point(12, 57)
        Me.LB_Formatos.Name = "LB_Formatos"
        Me.LB_Formatos.Size = New System.Drawing.Size(276, 95)
        Me.LB_Formatos.TabIndex = 1
        '
        'BT_Aceptar
        '
        Me.BT_Aceptar.Location = New System.Drawing.Point(200, 165)
        Me.BT_Aceptar.Name = "BT_Aceptar"
        Me.BT_Aceptar.Size = New System.Drawing.Size(88, 25)
        Me.BT_Aceptar.TabIndex = 2
        Me.BT_Aceptar.Text = "Aceptar"
        Me.BT_Aceptar.UseVisualStyleBackColor = True
        '
        'FormatoFecha
        '
        Me.AcceptButton = Me.BT_Aceptar
        Me.ClientSize = New System.Drawing.Size(300, 202)
        Me.Controls.Add(Me.BT_Aceptar)
        Me.Controls.Add(Me.LB_Formatos)
        Me.Controls.Add(Me.LB_Explicacion)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FormatoFecha"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Formato de fecha"
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents LB_Explicacion As System.Windows.Forms.Label
    Friend WithEvents LB_Formatos As System.Windows.Forms.ListBox
    Friend WithEvents BT_Aceptar As System.Windows.Forms.Button

End Class
