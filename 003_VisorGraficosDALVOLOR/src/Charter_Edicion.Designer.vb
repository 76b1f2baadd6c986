<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Charter_Edicion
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Charter_Edicion))
        Me.GB_Edicion = New System.Windows.Forms.GroupBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.CB_Series = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_Nombre = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.CB_Tipo = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CB_Estilo = New System.Windows.Forms.ComboBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.CB_Eje = New System.Windows.Forms.ComboBox()
        Me.BT_Color = New System.Windows.Forms.Button()
        Me.BT_Aplicar = New System.Windows.Forms.Button()
        Me.BT_Borrar = New System.Windows.Forms.Button()
        Me.GB_Edicion.SuspendLayout()
        Me.SuspendLayout()
        '
        'GB_Edicion
        '
        resources.ApplyResources(Me.GB_Edicion, "GB_Edicion")
        Me.GB_Edicion.Controls.Add(Me.Label1)
        Me.GB_Edicion.Controls.Add(Me.CB_Series)
        Me.GB_Edicion.Controls.Add(Me.Label2)
        Me.GB_Edicion.Controls.Add(Me.TB_Nombre)
        Me.GB_Edicion.Controls.Add(Me.Label3)
        Me.GB_Edicion.Controls.Add(Me.CB_Tipo)
        Me.GB_Edicion.Controls.Add(Me.Label4)
        Me.GB_Edicion.Controls.Add(Me.CB_Estilo)
        Me.GB_Edicion.Controls.Add(Me.Label5)
        Me.GB_Edicion.Controls.Add(Me.CB_Eje)
        Me.GB_Edicion.Controls.Add(Me.BT_Color)
        Me.GB_Edicion.Controls.Add(Me.BT_Aplicar)
        Me.GB_Edicion.Controls.Add(Me.BT_Borrar)
        Me.GB_Edicion.TabStop = False
        Me.GB_Edicion.Name = "GB_Edicion"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'CB_Series
        '
        resources.ApplyResources(Me.CB_Series, "CB_Series")
        Me.CB_Series.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Series.FormattingEnabled = True
        Me.CB_Series.Name = "CB_Series"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'TB_Nombre
        '
        resources.ApplyResources(Me.TB_Nombre, "TB_Nombre")
        Me.TB_Nombre.Name = "TB_Nombre"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Name = "Label3"
        '
        'CB_Tipo
        '
        resources.ApplyResources(Me.CB_Tipo, "CB_Tipo")
        Me.CB_Tipo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Tipo.FormattingEnabled = True
        Me.CB_Tipo.Name = "CB_Tipo"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label4.Name = "Label4"
        '
        'CB_Estilo
        '
        resources.ApplyResources(Me.CB_Estilo, "CB_Estilo")
        Me.CB_Estilo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Estilo.FormattingEnabled = True
        Me.CB_Estilo.Name = "CB_Estilo"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Name = "Label5"
        '
        'CB_Eje
        '
        resources.ApplyResources(Me.CB_Eje, "CB_Eje")
        Me.CB_Eje.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Eje.FormattingEnabled = True
        Me.CB_Eje.Items.AddRange(New Object() {resources.GetString("CB_Eje.Items"), resources.GetString("CB_Eje.Items1")})
        Me.CB_Eje.Name = "CB_Eje"
        '
        'BT_Color
        '
        resources.ApplyResources(Me.BT_Color, "BT_Color")
        Me.BT_Color.Name = "BT_Color"
        '
        'BT_Aplicar
        '
        resources.ApplyResources(Me.BT_Aplicar, "BT_Aplicar")
        Me.BT_Aplicar.UseVisualStyleBackColor = True
        Me.BT_Aplicar.Name = "BT_Aplicar"
        '
        'BT_Borrar
        '
        resources.ApplyResources(Me.BT_Borrar, "BT_Borrar")
        Me.BT_Borrar.UseVisualStyleBackColor = True
        Me.BT_Borrar.Name = "BT_Borrar"
        '
        'Charter_Edicion
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_Edicion)
        Me.Name = "Charter_Edicion"
        Me.GB_Edicion.ResumeLayout(False)
        Me.GB_Edicion.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GB_Edicion As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents CB_Series As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_Nombre As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CB_Tipo As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CB_Estilo As System.Windows.Forms.ComboBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents CB_Eje As System.Windows.Forms.ComboBox
    Friend WithEvents BT_Color As System.Windows.Forms.Button
    Friend WithEvents BT_Aplicar As System.Windows.Forms.Button
    Friend WithEvents BT_Borrar As System.Windows.Forms.Button

End Class
