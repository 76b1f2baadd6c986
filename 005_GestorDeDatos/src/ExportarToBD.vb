''' <summary>
''' A dialog control for picking which result codes to export and whether the database comes from
''' the project or an external one. Assigning CodigosResultados clears all thirteen checkboxes and
''' then ticks the one paired with each code. The export button rebuilds the code list from the
''' ticked boxes, using the same code-to-checkbox pairing, records the database choice and closes
''' the hosting form. The caller reads CodigosResultados, BDfromProyecto and DialogResultOk after
''' the form closes.
''' </summary>
Public Class ExportarToBD


#Region "Atributos"

    Private mCodigoResultados As List(Of Integer)
    Private mBDfromProyecto As Boolean = True
    Private mDialogResultOk As Boolean

#End Region

#Region "Propiedades"

    ''' <summary>
    ''' The setter keeps the given list and syncs the checkboxes to it. Codes with no matching
    ''' checkbox are ignored, and duplicate codes just tick the same box again.
    ''' </summary>
    Public Property CodigosResultados() As List(Of Integer)
        Get
            Return mCodigoResultados
        End Get
        Set(ByVal iCodigoResultados As List(Of Integer))
            mCodigoResultados = iCodigoResultados

            'deseleccionamos todos
            UnCheckResults()

            'ahora si hay resultados seleccionados, marcamos los checkboxes
            For Each code As Integer In mCodigoResultados
                CheckResults(code)
            Next
        End Set
    End Property
    ''' <summary>
    ''' Setting True leaves the radio buttons as they are. Only False actively selects the external
    ''' option.
    ''' </summary>
    Public Property BDfromProyecto() As Boolean
        Get
            Return mBDfromProyecto
        End Get
        Set(ByVal iBDfromProyecto As Boolean)
            mBDfromProyecto = iBDfromProyecto
            If Not iBDfromProyecto Then
                RB_Externa.Checked = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' This becomes True only through the export button, so closing the form any other way leaves
    ''' it False.
    ''' </summary>
    Public ReadOnly Property DialogResultOk() As Boolean
        Get
            Return mDialogResultOk
        End Get
    End Property

#End Region

#Region "Constructor"

    Sub New()
        Me.InitializeComponent()
        ' These are exactly the codes CheckResults recognises, so a new instance starts with every
        ' checkbox ticked.
        Dim listATA As List(Of Integer) = New List(Of Integer)
        listATA.Add(12)
        listATA.Add(30)
        listATA.Add(40)
        listATA.Add(80)
        listATA.Add(50)
        listATA.Add(51)
        listATA.Add(52)
        listATA.Add(90)
        listATA.Add(20)
        listATA.Add(60)
        listATA.Add(70)
        listATA.Add(110)
        listATA.Add(120)

        CodigosResultados = listATA
    End Sub

#End Region

#Region "Metodos"
    Private Sub BT_Exportar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Exportar.Click
        ' A fresh list is built, so the list passed in earlier is never altered. Codes come out in
        ' this fixed order, whatever order was given.
        mCodigoResultados = New List(Of Integer)
        If CB_Embalses.Checked Then mCodigoResultados.Add(12)
        If CB_Demandas.Checked Then mCodigoResultados.Add(30)
        If CB_Tomas.Checked Then mCodigoResultados.Add(40)
        If CB_Centrales.Checked Then mCodigoResultados.Add(80)
        If CB_rio1.Checked Then mCodigoResultados.Add(50)
        If CB_rio2.Checked Then mCodigoResultados.Add(51)
        If CB_rio3.Checked Then mCodigoResultados.Add(52)
        If CB_Retorno.Checked Then mCodigoResultados.Add(90)
        If CB_Aporta.Checked Then mCodigoResultados.Add(20)
        If CB_Bombeos.Checked Then mCodigoResultados.Add(60)
        If CB_Recargas.Checked Then mCodigoResultados.Add(70)
        If CB_Acuiferos.Checked Then mCodigoResultados.Add(110)
        If CB_ParamControl.Checked Then mCodigoResultados.Add(120)
        ' Any selection other than RB_DALVOLOR counts as an external database.
        If RB_DALVOLOR.Checked Then
            mBDfromProyecto = True
        Else
            mBDfromProyecto = False
        End If
        mDialogResultOk = True
        ' This requires the control to be hosted on a form, because ParentForm is used without a
        ' check.
        Me.ParentForm.Close()

    End Sub

    ''' <summary>
    ''' The label is visible only while the external option is selected.
    ''' </summary>
    Private Sub RB_Externa_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RB_Externa.CheckedChanged
        If RB_Externa.Checked Then
            LB_BD.Visible = True
        Else
            LB_BD.Visible = False
        End If
    End Sub

    ''' <summary>
    ''' This pairing must match BT_Exportar_Click. It only ever ticks boxes, so callers clear them
    ''' first with UnCheckResults.
    ''' </summary>
    Private Sub CheckResults(ByVal code As Integer)
        Select Case code
            Case 12
                CB_Embalses.Checked = True
            Case 30
                CB_Demandas.Checked = True
            Case 40
                CB_Tomas.Checked = True
            Case 80
                CB_Centrales.Checked = True
            Case 50
                CB_rio1.Checked = True
            Case 51
                CB_rio2.Checked = True
            Case 52
                CB_rio3.Checked = True
            Case 90
                CB_Retorno.Checked = True
            Case 20
                CB_Aporta.Checked = True
            Case 60
                CB_Bombeos.Checked = True
            Case 70
                CB_Recargas.Checked = True
            Case 110
                CB_Acuiferos.Checked = True
            Case 120
                CB_ParamControl.Checked = True
        End Select

    End Sub

    Private Sub UnCheckResults()
        CB_Embalses.Checked = False
        CB_Demandas.Checked = False
        CB_Tomas.Checked = False
        CB_Centrales.Checked = False
        CB_rio1.Checked = False
        CB_rio2.Checked = False
        CB_rio3.Checked = False
        CB_Retorno.Checked = False
        CB_Aporta.Checked = False
        CB_Bombeos.Checked = False
        CB_Recargas.Checked = False
        CB_Acuiferos.Checked = False
        CB_ParamControl.Checked = False
    End Sub


#End Region

End Class
