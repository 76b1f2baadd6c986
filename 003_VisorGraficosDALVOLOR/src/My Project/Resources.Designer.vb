Namespace My.Resources

    '''<summary>
    '''  Strongly typed access to the Spanish texts of eGraf (Resources.resx).
    '''</summary>
    <Global.Microsoft.VisualBasic.HideModuleNameAttribute()> _
    Friend Module Resources

        Private resourceMan As Global.System.Resources.ResourceManager

        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    resourceMan = New Global.System.Resources.ResourceManager("Visor_Graficos_DALVOLOR.Resources", GetType(Resources).Assembly)
                End If
                Return resourceMan
            End Get
        End Property

        Friend Property Culture() As Global.System.Globalization.CultureInfo

        Friend ReadOnly Property Atencion() As String
            Get
                Return ResourceManager.GetString("Atencion", Culture)
            End Get
        End Property

        Friend ReadOnly Property BorrarSerie() As String
            Get
                Return ResourceManager.GetString("BorrarSerie", Culture)
            End Get
        End Property

        Friend ReadOnly Property DeseaBorrar() As String
            Get
                Return ResourceManager.GetString("DeseaBorrar", Culture)
            End Get
        End Property

        Friend ReadOnly Property DeseaBorrar2() As String
            Get
                Return ResourceManager.GetString("DeseaBorrar2", Culture)
            End Get
        End Property

        Friend ReadOnly Property FilterProyect() As String
            Get
                Return ResourceManager.GetString("FilterProyect", Culture)
            End Get
        End Property

        Friend ReadOnly Property MostrarEdicionDesdeVer() As String
            Get
                Return ResourceManager.GetString("MostrarEdicionDesdeVer", Culture)
            End Get
        End Property

        Friend ReadOnly Property NoCopiado() As String
            Get
                Return ResourceManager.GetString("NoCopiado", Culture)
            End Get
        End Property

        Friend ReadOnly Property NomGuardImagen() As String
            Get
                Return ResourceManager.GetString("NomGuardImagen", Culture)
            End Get
        End Property

        Friend ReadOnly Property NomGuardPlantilla() As String
            Get
                Return ResourceManager.GetString("NomGuardPlantilla", Culture)
            End Get
        End Property

        Friend ReadOnly Property NoSeriesExportar() As String
            Get
                Return ResourceManager.GetString("NoSeriesExportar", Culture)
            End Get
        End Property

        Friend ReadOnly Property NoSeriesRepres() As String
            Get
                Return ResourceManager.GetString("NoSeriesRepres", Culture)
            End Get
        End Property

        Friend ReadOnly Property ObserIncorr2() As String
            Get
                Return ResourceManager.GetString("ObserIncorr2", Culture)
            End Get
        End Property

        Friend ReadOnly Property PlantIncorr() As String
            Get
                Return ResourceManager.GetString("PlantIncorr", Culture)
            End Get
        End Property

        Friend ReadOnly Property ProblemRefreshGraf() As String
            Get
                Return ResourceManager.GetString("ProblemRefreshGraf", Culture)
            End Get
        End Property

        Friend ReadOnly Property SeleccionePlantilla() As String
            Get
                Return ResourceManager.GetString("SeleccionePlantilla", Culture)
            End Get
        End Property
    End Module
End Namespace
