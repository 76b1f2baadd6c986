<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Opciones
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Opciones))
        Me.GB_Opciones = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_Titulo = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_X = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TB_Y = New System.Windows.Forms.TextBox()
        Me.BT_Aplicar = New System.Windows.Forms.Button()
        Me.BT_ZoomIn = New System.Windows.Forms.Button()
        Me.BT_ZoomOut = New System.Windows.Forms.Button()
        Me.GB_Opciones.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Opciones
        '
        resources.ApplyResources(Me.GB_Opciones, "GB_Opciones")
        Me.GB_Opciones.Controls.Add(Me.Label1)
        Me.GB_Opciones.Controls.Add(Me.TB_Titulo)
        Me.GB_Opciones.Controls.Add(Me.Label2)
        Me.GB_Opciones.Controls.Add(Me.TB_X)
        Me.GB_Opciones.Controls.Add(Me.Label3)
        Me.GB_Opciones.Controls.Add(Me.TB_Y)
        Me.GB_Opciones.Controls.Add(Me.BT_Aplicar)
        Me.GB_Opciones.Controls.Add(Me.BT_ZoomIn)
        Me.GB_Opciones.Controls.Add(Me.BT_ZoomOut)
        Me.GB_Opciones.TabStop = False
        Me.GB_Opciones.Name = "GB_Opciones"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'TB_Titulo
        '
        resources.ApplyResources(Me.TB_Titulo, "TB_Titulo")
        Me.TB_Titulo.Name = "TB_Titulo"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'TB_X
        '
        resources.ApplyResources(Me.TB_X, "TB_X")
        Me.TB_X.Name = "TB_X"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Name = "Label3"
        '
        'TB_Y
        '
        resources.ApplyResources(Me.TB_Y, "TB_Y")
        Me.TB_Y.Name = "TB_Y"
        '
        'BT_Aplicar
        '
        resources.ApplyResources(Me.BT_Aplicar, "BT_Aplicar")
        Me.BT_Aplicar.UseVisualStyleBackColor = True
        Me.BT_Aplicar.Name = "BT_Aplicar"
        '
        'BT_ZoomIn
        '
        resources.ApplyResources(Me.BT_ZoomIn, "BT_ZoomIn")
        Me.BT_ZoomIn.UseVisualStyleBackColor = True
        Me.BT_ZoomIn.Name = "BT_ZoomIn"
        '
        'BT_ZoomOut
        '
        resources.ApplyResources(Me.BT_ZoomOut, "BT_ZoomOut")
        Me.BT_ZoomOut.UseVisualStyleBackColor = True
        Me.BT_ZoomOut.Name = "BT_ZoomOut"
        '
        'Charter_Opciones
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_Opciones)
        Me.Name = "Charter_Opciones"
        Me.GB_Opciones.ResumeLayout(False)
        Me.GB_Opciones.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_Opciones As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_Titulo As System.Windows.Forms.TextBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_X As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TB_Y As System.Windows.Forms.TextBox
    Friend WithEvents BT_Aplicar As System.Windows.Forms.Button
    Friend WithEvents BT_ZoomIn As System.Windows.Forms.Button
    Friend WithEvents BT_ZoomOut As System.Windows.Forms.Button

End Class
