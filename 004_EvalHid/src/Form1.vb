Imports System.Data.OleDb
Imports System.ComponentModel
Imports DotSpatial.Symbology

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class Form1
    Inherits System.Windows.Forms.Form


    '-------------------------------------------
    '- INICIALIZACION DE VARIABLES GLOBALES
    '-------------------------------------------
    Public rutadirectorio As String
    Public rutaBD As String      'Ruta de la base de datos
    'Archivos de parámetros
    Public ruta1 As String
    Public ruta2 As String
    Public ruta3 As String
    ''' <summary>
    ''' Archivos and ArchivosMinusc are declared without bounds, so each stays Nothing until it is
    ''' assigned or sized with ReDim, and reading its Length before then throws.
    ''' </summary>
    Public Archivos() As String
    Public ArchivosMinusc() As String
    Public msArchProy As String
    ''' <summary>
    ''' These flags start False, the same value VB gives an uninitialized Boolean, so the
    ''' initializers only make the starting state explicit.
    ''' </summary>
    Public abierto As Boolean = False
    Public NoCargar As Boolean = False
    Public NoTemp As Boolean = False
    Public ArchIncorr As Boolean = False
    ''' <summary>
    ''' SeccionesCorrectas has no bounds, so it is Nothing until sized or assigned.
    ''' </summary>
    Private SeccionesCorrectas() As Boolean
    Public rutaGuardaProy As String
    Private VersionIncorrecta As Boolean = False
    ''' <summary>
    ''' GBfechas starts True, unlike the False flags around it.
    ''' </summary>
    Private GBfechas As Boolean = True
    ''' <summary>
    ''' No code here creates these helpers, so they hold Nothing until assigned, and any member call
    ''' on them before that throws NullReferenceException.
    ''' </summary>
    Friend mcBDA As EditorBDA
    Friend mcBDA2 As EditorBDA
    Friend mcFESp As FuncionesEspeciales
    ''' <summary>
    ''' The DataTables start as Nothing, not as empty tables, so code must assign them before
    ''' reading Rows or Columns.
    ''' </summary>
    Public Dt_NomCuencas As DataTable
    Public Dt_NuevasCuencas As DataTable

    ''' <summary>
    ''' VB array bounds are upper indexes, so this holds five field names, indexes 0 to 4.
    ''' </summary>
    Private SCampos_NomCuencas(4) As String
    ''' <summary>
    ''' Upper bound 1 gives two elements, indexes 0 and 1; the same holds for SCampos_NomDesagues.
    ''' </summary>
    Public SCampos_NomAcuiferos(1) As String
    Public SCampos_NomDesagues(1) As String
    ''' <summary>
    ''' With no initializer these Integers start at 0.
    ''' </summary>
    Public IndCuenca As Integer
    Public IndModelo As Integer
    Public TipModelo As Integer
    Public Escenario As Integer
    ''' <summary>
    ''' CodTipoElemento is a 64-bit Long while the nearby codes are Integer, so copying it into an
    ''' Integer narrows it and throws OverflowException above Integer.MaxValue.
    ''' </summary>
    Private CodTipoElemento As Long
    Private NumUser As Integer
    Public configE2S As Integer = 0
    Private titulos() As String
    Public ColumPrecip() As String    'Columna de la BD donde están las precipitaciones (sucede con las fichas OMM)
    Public ColumETP() As String       'Columna de la BD donde están las ETP
    Public ColumTemp() As String      'Columna de la BD donde están las Temp
    Public openModelo As Boolean = False
    Public CodMinElem As Integer
    Public FaltanDatos As Boolean        'Una comprobación previa a escribir o calcular encontró datos que faltan
    ''' <summary>
    ''' One declaration makes both fields String, so numPeriodos holds text and needs a conversion
    ''' before any arithmetic under Option Strict.
    ''' </summary>
    Private FechaIni, numPeriodos As String
    ''' <summary>
    ''' Until assigned this is 0, which by its own comment means monthly totals.
    ''' </summary>
    Private Acumulados As Integer         'Indica el periodo de los valores acumulados a presentar en los informes. 0=Mensual, 1=Anual)
    Private numColumnasFecha As Integer
    ''' <summary>
    ''' BorradoMultiple and cancelado start False, inicioBorrado starts True, and cuentaRows starts
    ''' at 0.
    ''' </summary>
    Private BorradoMultiple As Boolean = False
    Private inicioBorrado As Boolean = True
    Private cancelado As Boolean = False
    Private cuentaRows As Integer = 0
    Public primero As Boolean = True
    ''' <summary>
    ''' EsNuevo, like primero above, starts True.
    ''' </summary>
    Private EsNuevo As Boolean = True
    Public Dt_Acuiferos As DataTable
    Public Dt_DesAgues As DataTable
    Private nomsubcuenca As String
    Private erroresCalculo As Boolean = False
    ''' <summary>
    ''' WithEvents fields bind their Handles methods whenever the field is assigned, so replacing
    ''' one of these controls rewires its handlers to the new instance.
    ''' </summary>
    Friend WithEvents BT_PuntDes As Button
    Friend WithEvents BT_Acuif As Button
    Friend WithEvents BT_Modelos As Button
    ''' <summary>
    ''' DG_Cuencas uses Fill column sizing, so its columns share the grid width instead of keeping
    ''' fixed widths.
    ''' </summary>
    Friend WithEvents DG_Cuencas As DataGridView
    Friend WithEvents Label5 As Label
    Friend WithEvents BT_Calcular As Button
    Friend WithEvents BT_EscrArch As Button
    ''' <summary>
    ''' Both date combos use DropDownList, so only items already in their lists can be chosen, and
    ''' the drop-downs open 80 pixels tall.
    ''' </summary>
    Friend WithEvents CB_FechFin As ComboBox
    Friend WithEvents CB_FechIni As ComboBox
    Friend WithEvents Label3 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents LB_Result As Label
    Friend WithEvents CB_Resultados As ComboBox
    Friend WithEvents BT_Parametros As Button
    Friend WithEvents BT_Cuencas As Button
    ''' <summary>
    ''' GB_Fechas is the parent of both date combos, CB_Acumulados and Label1 to Label3, so
    ''' disabling or hiding it does the same to all of them.
    ''' </summary>
    Friend WithEvents GB_Fechas As GroupBox
    Friend WithEvents GroupBox2 As GroupBox
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents GroupBox4 As GroupBox
    Friend WithEvents GroupBox5 As GroupBox
    Friend WithEvents BT_GIS As Button
    Friend WithEvents OpcionesToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' In InitializeComponent this item sits on MenuStrip1 and owns EspañolToolStripMenuItem and
    ''' InglésToolStripMenuItem as its drop-down entries.
    ''' </summary>
    Friend WithEvents IdiomaToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents EspañolToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents InglésToolStripMenuItem As ToolStripMenuItem
    ''' <summary>
    ''' LB_Cargando is added straight to the form, not to a group box, so its position is relative
    ''' to the form.
    ''' </summary>
    Friend WithEvents LB_Cargando As Label
    Friend WithEvents GB_resumenes As GroupBox
    Friend WithEvents BT_ResumenSub As Button
    Friend WithEvents BT_ResumParam As Button
    ''' <summary>
    ''' ArchivoToolStripMenuItem owns the new-project and open-project items, and
    ''' HerramientasToolStripMenuItem owns the parameter-loading and export items.
    ''' </summary>
    Friend WithEvents ArchivoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents NuevoProyectoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents AbrirProyectoToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents HerramientasToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents CargarParámetrosToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ExportarResultadosABDToolStripMenuItem As ToolStripMenuItem

    ''' <summary>
    ''' InitializeComponent must run before anything touches a control, because every control field
    ''' stays Nothing until then.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form reemplaza a Dispose para limpiar la lista de componentes.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The base Dispose sits in Finally so the form's own handles are released even if
        ' disposing the components throws.
        Try
            ' Components are disposed only on an explicit Dispose call; when disposing is False
            ' the other managed objects may already be gone and must not be touched.
            If disposing AndAlso components IsNot Nothing Then
                ' Disposing the container disposes each component registered in it.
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(Form1))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ArchivoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.NuevoProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.AbrirProyectoToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.HerramientasToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CargarParámetrosToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ExportarResultadosABDToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpcionesToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.IdiomaToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.EspañolToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.InglésToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.CB_Acumulados = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.BT_PuntDes = New System.Windows.Forms.Button()
        Me.BT_Acuif = New System.Windows.Forms.Button()
        Me.BT_Modelos = New System.Windows.Forms.Button()
        Me.DG_Cuencas = New System.Windows.Forms.DataGridView()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.BT_Calcular = New System.Windows.Forms.Button()
        Me.BT_EscrArch = New System.Windows.Forms.Button()
        Me.CB_FechFin = New System.Windows.Forms.ComboBox()
        Me.CB_FechIni = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.LB_Result = New System.Windows.Forms.Label()
        Me.CB_Resultados = New System.Windows.Forms.ComboBox()
        Me.BT_Parametros = New System.Windows.Forms.Button()
        Me.BT_Cuencas = New System.Windows.Forms.Button()
        Me.GB_Fechas = New System.Windows.Forms.GroupBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.BT_GIS = New System.Windows.Forms.Button()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox5 = New System.Windows.Forms.GroupBox()
        Me.LB_Cargando = New System.Windows.Forms.Label()
        Me.GB_resumenes = New System.Windows.Forms.GroupBox()
        Me.BT_ResumParam = New System.Windows.Forms.Button()
        Me.BT_ResumenSub = New System.Windows.Forms.Button()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.DG_Cuencas, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GB_Fechas.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GB_resumenes.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.SystemColors.ButtonFace
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ArchivoToolStripMenuItem, Me.HerramientasToolStripMenuItem, Me.OpcionesToolStripMenuItem, Me.IdiomaToolStripMenuItem})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        '
        'ArchivoToolStripMenuItem
        '
        Me.ArchivoToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NuevoProyectoToolStripMenuItem, Me.AbrirProyectoToolStripMenuItem})
        Me.ArchivoToolStripMenuItem.Name = "ArchivoToolStripMenuItem"
        resources.ApplyResources(Me.ArchivoToolStripMenuItem, "ArchivoToolStripMenuItem")
        '
        'NuevoProyectoToolStripMenuItem
        '
        resources.ApplyResources(Me.NuevoProyectoToolStripMenuItem, "NuevoProyectoToolStripMenuItem")
        Me.NuevoProyectoToolStripMenuItem.Name = "NuevoProyectoToolStripMenuItem"
        '
        'AbrirProyectoToolStripMenuItem
        '
        resources.ApplyResources(Me.AbrirProyectoToolStripMenuItem, "AbrirProyectoToolStripMenuItem")
        Me.AbrirProyectoToolStripMenuItem.Name = "AbrirProyectoToolStripMenuItem"
        '
        'HerramientasToolStripMenuItem
        '
        Me.HerramientasToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.CargarParámetrosToolStripMenuItem, Me.ExportarResultadosABDToolStripMenuItem})
        Me.HerramientasToolStripMenuItem.Name = "HerramientasToolStripMenuItem"
        resources.ApplyResources(Me.HerramientasToolStripMenuItem, "HerramientasToolStripMenuItem")
        '
        'CargarParámetrosToolStripMenuItem
        '
        Me.CargarParámetrosToolStripMenuItem.Name = "CargarParámetrosToolStripMenuItem"
        resources.ApplyResources(Me.CargarParámetrosToolStripMenuItem, "CargarParámetrosToolStripMenuItem")
        '
        'ExportarResultadosABDToolStripMenuItem
        '
        Me.ExportarResultadosABDToolStripMenuItem.Name = "ExportarResultadosABDToolStripMenuItem"
        resources.ApplyResources(Me.ExportarResultadosABDToolStripMenuItem, "ExportarResultadosABDToolStripMenuItem")
        '
        'OpcionesToolStripMenuItem
        '
        resources.ApplyResources(Me.OpcionesToolStripMenuItem, "OpcionesToolStripMenuItem")
        Me.OpcionesToolStripMenuItem.Name = "OpcionesToolStripMenuItem"
        '
        'IdiomaToolStripMenuItem
        '
        Me.IdiomaToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EspañolToolStripMenuItem, Me.InglésToolStripMenuItem})
        resources.ApplyResources(Me.IdiomaToolStripMenuItem, "IdiomaToolStripMenuItem")
        Me.IdiomaToolStripMenuItem.Name = "IdiomaToolStripMenuItem"
        '
        'EspañolToolStripMenuItem
        '
        Me.EspañolToolStripMenuItem.Name = "EspañolToolStripMenuItem"
        resources.ApplyResources(Me.EspañolToolStripMenuItem, "EspañolToolStripMenuItem")
        '
        'InglésToolStripMenuItem
        '
        Me.InglésToolStripMenuItem.Name = "InglésToolStripMenuItem"
        resources.ApplyResources(Me.InglésToolStripMenuItem, "InglésToolStripMenuItem")
        '
        'CB_Acumulados
        '
        Me.CB_Acumulados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CB_Acumulados, "CB_Acumulados")
        Me.CB_Acumulados.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CB_Acumulados.FormattingEnabled = True
        Me.CB_Acumulados.Name = "CB_Acumulados"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label1.Name = "Label1"
        '
        'BT_PuntDes
        '
        resources.ApplyResources(Me.BT_PuntDes, "BT_PuntDes")
        Me.BT_PuntDes.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_PuntDes.Name = "BT_PuntDes"
        Me.BT_PuntDes.UseVisualStyleBackColor = True
        '
        'BT_Acuif
        '
        resources.ApplyResources(Me.BT_Acuif, "BT_Acuif")
        Me.BT_Acuif.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Acuif.Name = "BT_Acuif"
        Me.BT_Acuif.UseVisualStyleBackColor = True
        '
        'BT_Modelos
        '
        resources.ApplyResources(Me.BT_Modelos, "BT_Modelos")
        Me.BT_Modelos.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Modelos.Name = "BT_Modelos"
        Me.BT_Modelos.UseVisualStyleBackColor = True
        '
        'DG_Cuencas
        '
        resources.ApplyResources(Me.DG_Cuencas, "DG_Cuencas")
        Me.DG_Cuencas.AutoSizeColumnsMode = System.Windows.Forms.DataGridViewAutoSizeColumnsMode.Fill
        Me.DG_Cuencas.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Cuencas.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG_Cuencas.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG_Cuencas.DefaultCellStyle = DataGridViewCellStyle2
        Me.DG_Cuencas.Name = "DG_Cuencas"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG_Cuencas.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label5.Name = "Label5"
        '
        'BT_Calcular
        '
        resources.ApplyResources(Me.BT_Calcular, "BT_Calcular")
        Me.BT_Calcular.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Calcular.Name = "BT_Calcular"
        Me.BT_Calcular.UseVisualStyleBackColor = True
        '
        'BT_EscrArch
        '
        resources.ApplyResources(Me.BT_EscrArch, "BT_EscrArch")
        Me.BT_EscrArch.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_EscrArch.Name = "BT_EscrArch"
        Me.BT_EscrArch.UseVisualStyleBackColor = True
        '
        'CB_FechFin
        '
        Me.CB_FechFin.DropDownHeight = 80
        Me.CB_FechFin.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CB_FechFin, "CB_FechFin")
        Me.CB_FechFin.FormattingEnabled = True
        Me.CB_FechFin.Name = "CB_FechFin"
        '
        'CB_FechIni
        '
        Me.CB_FechIni.DropDownHeight = 80
        Me.CB_FechIni.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CB_FechIni, "CB_FechIni")
        Me.CB_FechIni.FormattingEnabled = True
        Me.CB_FechIni.Name = "CB_FechIni"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label3.Name = "Label3"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.Label2.Name = "Label2"
        '
        'LB_Result
        '
        resources.ApplyResources(Me.LB_Result, "LB_Result")
        Me.LB_Result.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.LB_Result.Name = "LB_Result"
        '
        'CB_Resultados
        '
        Me.CB_Resultados.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.CB_Resultados, "CB_Resultados")
        Me.CB_Resultados.ForeColor = System.Drawing.SystemColors.WindowText
        Me.CB_Resultados.FormattingEnabled = True
        Me.CB_Resultados.Name = "CB_Resultados"
        '
        'BT_Parametros
        '
        resources.ApplyResources(Me.BT_Parametros, "BT_Parametros")
        Me.BT_Parametros.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Parametros.Name = "BT_Parametros"
        Me.BT_Parametros.UseVisualStyleBackColor = True
        '
        'BT_Cuencas
        '
        resources.ApplyResources(Me.BT_Cuencas, "BT_Cuencas")
        Me.BT_Cuencas.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_Cuencas.Name = "BT_Cuencas"
        Me.BT_Cuencas.UseVisualStyleBackColor = True
        '
        'GB_Fechas
        '
        resources.ApplyResources(Me.GB_Fechas, "GB_Fechas")
        Me.GB_Fechas.Controls.Add(Me.Label2)
        Me.GB_Fechas.Controls.Add(Me.CB_Acumulados)
        Me.GB_Fechas.Controls.Add(Me.Label1)
        Me.GB_Fechas.Controls.Add(Me.Label3)
        Me.GB_Fechas.Controls.Add(Me.CB_FechIni)
        Me.GB_Fechas.Controls.Add(Me.CB_FechFin)
        Me.GB_Fechas.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GB_Fechas.Name = "GB_Fechas"
        Me.GB_Fechas.TabStop = False
        '
        'GroupBox2
        '
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Controls.Add(Me.BT_EscrArch)
        Me.GroupBox2.Controls.Add(Me.BT_Calcular)
        Me.GroupBox2.Controls.Add(Me.CB_Resultados)
        Me.GroupBox2.Controls.Add(Me.LB_Result)
        Me.GroupBox2.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'GroupBox3
        '
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Controls.Add(Me.BT_Cuencas)
        Me.GroupBox3.Controls.Add(Me.BT_GIS)
        Me.GroupBox3.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'BT_GIS
        '
        resources.ApplyResources(Me.BT_GIS, "BT_GIS")
        Me.BT_GIS.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_GIS.Name = "BT_GIS"
        Me.BT_GIS.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Controls.Add(Me.BT_Modelos)
        Me.GroupBox4.Controls.Add(Me.BT_Parametros)
        Me.GroupBox4.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'GroupBox5
        '
        resources.ApplyResources(Me.GroupBox5, "GroupBox5")
        Me.GroupBox5.Controls.Add(Me.BT_PuntDes)
        Me.GroupBox5.Controls.Add(Me.BT_Acuif)
        Me.GroupBox5.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.TabStop = False
        '
        'LB_Cargando
        '
        resources.ApplyResources(Me.LB_Cargando, "LB_Cargando")
        Me.LB_Cargando.BackColor = System.Drawing.SystemColors.AppWorkspace
        Me.LB_Cargando.ForeColor = System.Drawing.SystemColors.HighlightText
        Me.LB_Cargando.Name = "LB_Cargando"
        '
        'GB_resumenes
        '
        resources.ApplyResources(Me.GB_resumenes, "GB_resumenes")
        Me.GB_resumenes.Controls.Add(Me.BT_ResumParam)
        Me.GB_resumenes.Controls.Add(Me.BT_ResumenSub)
        Me.GB_resumenes.ForeColor = System.Drawing.SystemColors.HotTrack
        Me.GB_resumenes.Name = "GB_resumenes"
        Me.GB_resumenes.TabStop = False
        '
        'BT_ResumParam
        '
        resources.ApplyResources(Me.BT_ResumParam, "BT_ResumParam")
        Me.BT_ResumParam.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_ResumParam.Name = "BT_ResumParam"
        Me.BT_ResumParam.UseVisualStyleBackColor = True
        '
        'BT_ResumenSub
        '
        resources.ApplyResources(Me.BT_ResumenSub, "BT_ResumenSub")
        Me.BT_ResumenSub.ForeColor = System.Drawing.SystemColors.ControlText
        Me.BT_ResumenSub.Name = "BT_ResumenSub"
        Me.BT_ResumenSub.UseVisualStyleBackColor = True
        '
        'Form1
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GB_resumenes)
        Me.Controls.Add(Me.LB_Cargando)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GB_Fechas)
        Me.Controls.Add(Me.Label5)
        Me.Controls.Add(Me.DG_Cuencas)
        Me.Controls.Add(Me.MenuStrip1)
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "Form1"
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.DG_Cuencas, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GB_Fechas.ResumeLayout(False)
        Me.GB_Fechas.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox5.ResumeLayout(False)
        Me.GB_resumenes.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    ''' <summary>
    ''' These WithEvents fields are assigned inside InitializeComponent like the ones above, so they
    ''' are Nothing until the constructor has called it.
    ''' </summary>
    Friend WithEvents MenuStrip1 As System.Windows.Forms.MenuStrip
    ''' <summary>
    ''' CB_Acumulados is a DropDownList inside GB_Fechas, so it follows that group box's Enabled and
    ''' Visible state.
    ''' </summary>
    Friend WithEvents CB_Acumulados As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label


End Class
