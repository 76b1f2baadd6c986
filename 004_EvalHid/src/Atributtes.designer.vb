<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Atributtes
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Atributtes))
        Me.DG_Atributtes = New System.Windows.Forms.DataGridView()
        CType(Me.DG_Atributtes, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG_Atributtes
        '
        resources.ApplyResources(Me.DG_Atributtes, "DG_Atributtes")
        Me.DG_Atributtes.AllowUserToAddRows = False
        Me.DG_Atributtes.AllowUserToDeleteRows = False
        Me.DG_Atributtes.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG_Atributtes.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG_Atributtes.MultiSelect = False
        Me.DG_Atributtes.Name = "DG_Atributtes"
        Me.DG_Atributtes.ReadOnly = True
        Me.DG_Atributtes.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'Atributtes
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.DG_Atributtes)
        Me.Name = "Atributtes"
        CType(Me.DG_Atributtes, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG_Atributtes As System.Windows.Forms.DataGridView
End Class
