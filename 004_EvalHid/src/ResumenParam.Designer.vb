<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ResumenParam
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

    'NOTA: el Diseñador de Windows Forms necesita el siguiente procedimiento
    'Se puede modificar usando el Diseñador de Windows Forms.  
    'No lo modifique con el editor de código.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ResumenParam))
        Me.CB_Modelos = New System.Windows.Forms.ComboBox()
        Me.DG_ResumParam = New System.Windows.Forms.DataGridView()
        Me.Label1 = New System.Windows.Forms.Label()
        CType(Me.DG_ResumParam, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'CB_Modelos
        '
        resources.ApplyResources(Me.CB_Modelos, "CB_Modelos")
        Me.CB_Modelos.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.CB_Modelos.FormattingEnabled = True
        Me.CB_Modelos.Name = "CB_Modelos"
        '
        'DG_ResumParam
        '
        resources.ApplyResources(Me.DG_ResumParam, "DG_ResumParam")
        Me.DG_ResumParam.AllowUserToAddRows = False
        Me.DG_ResumParam.AllowUserToDeleteRows = False
        Me.DG_ResumParam.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_ResumParam.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_ResumParam.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG_ResumParam.Name = "DG_ResumParam"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'ResumenParam
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label1)
        Me.Controls.Add(Me.DG_ResumParam)
        Me.Controls.Add(Me.CB_Modelos)
        Me.Name = "ResumenParam"
        CType(Me.DG_ResumParam, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CB_Modelos As System.Windows.Forms.ComboBox
    Friend WithEvents DG_ResumParam As System.Windows.Forms.DataGridView
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
