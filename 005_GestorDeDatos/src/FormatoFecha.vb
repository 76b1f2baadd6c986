''' <summary>
''' Asks what the leading label columns of a table with a positive CONFIGTABLA mean. Item i of the
''' list sets code -i: 1 year, 2 month and year, 3 day, month and year, 4 week, 5 month. The
''' first item, or closing the window, keeps the positive code, which gives a text axis.
''' </summary>
Public Class FormatoFecha

    Private mDatos As ControlDatosLib

    ''' <summary>
    ''' The reader whose CodFecha, or CodFecha_Obs for an observed read, the choice rewrites.
    ''' </summary>
    Public WriteOnly Property AsignarDatos() As ControlDatosLib
        Set(ByVal value As ControlDatosLib)
            mDatos = value
        End Set
    End Property

    Private Sub BT_Aceptar_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles BT_Aceptar.Click
        If LB_Formatos.SelectedIndex > 0 Then
            If mDatos.observados Then
                mDatos.CodFecha_Obs = -LB_Formatos.SelectedIndex
            Else
                mDatos.CodFecha = -LB_Formatos.SelectedIndex
            End If
        End If
        Me.Close()
    End Sub

End Class
