<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class Tools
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Tools))
        Me.Label1 = New System.Windows.Forms.Label()
        Me.TB_Precip = New System.Windows.Forms.TextBox()
        Me.BT_Precip = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.TB_ETP = New System.Windows.Forms.TextBox()
        Me.BT_ETP = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'TB_Precip
        '
        resources.ApplyResources(Me.TB_Precip, "TB_Precip")
        Me.TB_Precip.Name = "TB_Precip"
        Me.TB_Precip.ReadOnly = True
        '
        'BT_Precip
        '
        resources.ApplyResources(Me.BT_Precip, "BT_Precip")
        Me.BT_Precip.Name = "BT_Precip"
        Me.BT_Precip.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'TB_ETP
        '
        resources.ApplyResources(Me.TB_ETP, "TB_ETP")
        Me.TB_ETP.Name = "TB_ETP"
        Me.TB_ETP.ReadOnly = True
        '
        'BT_ETP
        '
        resources.ApplyResources(Me.BT_ETP, "BT_ETP")
        Me.BT_ETP.Name = "BT_ETP"
        Me.BT_ETP.UseVisualStyleBackColor = True
        '
        'Tools
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.BT_ETP)
        Me.Controls.Add(Me.TB_ETP)
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.BT_Precip)
        Me.Controls.Add(Me.TB_Precip)
        Me.Controls.Add(Me.Label1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "Tools"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents TB_Precip As System.Windows.Forms.TextBox
    Friend WithEvents BT_Precip As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents TB_ETP As System.Windows.Forms.TextBox
    Friend WithEvents BT_ETP As System.Windows.Forms.Button
End Class
