Namespace My.Resources
    
    '''<summary>
    '''  Clase de recurso fuertemente tipado, para buscar cadenas traducidas, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute(),  _
     Global.Microsoft.VisualBasic.HideModuleNameAttribute()>  _
    Friend Module Resources
        
        Private resourceMan As Global.System.Resources.ResourceManager
        
        Private resourceCulture As Global.System.Globalization.CultureInfo
        
        '''<summary>
        '''  Devuelve la instancia de ResourceManager almacenada en caché utilizada por esta clase.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("GestorDeDatos.Resources", GetType(Resources).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Reemplaza la propiedad CurrentUICulture del subproceso actual para todas las
        '''  búsquedas de recursos mediante esta clase de recurso fuertemente tipado.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend ReadOnly Property codigoErroneo() As String
            Get
                Return ResourceManager.GetString("codigoErroneo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ComprubeFormatoAdecuado() As String
            Get
                Return ResourceManager.GetString("ComprubeFormatoAdecuado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property creandoExcel() As String
            Get
                Return ResourceManager.GetString("creandoExcel", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property crearActualizarGD() As String
            Get
                Return ResourceManager.GetString("crearActualizarGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorBorrarResultadosPrevios() As String
            Get
                Return ResourceManager.GetString("errorBorrarResultadosPrevios", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCopiaBDdefecto() As String
            Get
                Return ResourceManager.GetString("errorCopiaBDdefecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCopiaGDgescal() As String
            Get
                Return ResourceManager.GetString("errorCopiaGDgescal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCreacionGD() As String
            Get
                Return ResourceManager.GetString("errorCreacionGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorEnArchivo() As String
            Get
                Return ResourceManager.GetString("ErrorEnArchivo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorEnLectAbscisas() As String
            Get
                Return ResourceManager.GetString("errorEnLectAbscisas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorEnLecturaEtiqueta() As String
            Get
                Return ResourceManager.GetString("ErrorEnLecturaEtiqueta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorEscribirResultsBD() As String
            Get
                Return ResourceManager.GetString("errorEscribirResultsBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorExcelAbierto() As String
            Get
                Return ResourceManager.GetString("errorExcelAbierto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorExcelGD() As String
            Get
                Return ResourceManager.GetString("errorExcelGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorFormatoFechaGD() As String
            Get
                Return ResourceManager.GetString("errorFormatoFechaGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorLectDesplegables() As String
            Get
                Return ResourceManager.GetString("errorLectDesplegables", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorMatrizSeries() As String
            Get
                Return ResourceManager.GetString("errorMatrizSeries", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorOpenBDproyecto() As String
            Get
                Return ResourceManager.GetString("errorOpenBDproyecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorOpenBDresultados() As String
            Get
                Return ResourceManager.GetString("errorOpenBDresultados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorPrerparaBDresultados() As String
            Get
                Return ResourceManager.GetString("errorPrerparaBDresultados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorProcesamientoResultados() As String
            Get
                Return ResourceManager.GetString("errorProcesamientoResultados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorValorGD() As String
            Get
                Return ResourceManager.GetString("errorValorGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property escribiendoEtiqueta() As String
            Get
                Return ResourceManager.GetString("escribiendoEtiqueta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property etiNameSimulado() As String
            Get
                Return ResourceManager.GetString("etiNameSimulado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property etiqObligatoria() As String
            Get
                Return ResourceManager.GetString("etiqObligatoria", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property etiSimulados() As String
            Get
                Return ResourceManager.GetString("etiSimulados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property exportacionCompletaSIMGES() As String
            Get
                Return ResourceManager.GetString("exportacionCompletaSIMGES", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property exportandoGarantías() As String
            Get
                Return ResourceManager.GetString("exportandoGarantías", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property exportandoResultados() As String
            Get
                Return ResourceManager.GetString("exportandoResultados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltaInfoFecha() As String
            Get
                Return ResourceManager.GetString("FaltaInfoFecha", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltanCodigos() As String
            Get
                Return ResourceManager.GetString("FaltanCodigos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatoFechaNoProgramado() As String
            Get
                Return ResourceManager.GetString("FormatoFechaNoProgramado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property formatoFechaObs() As String
            Get
                Return ResourceManager.GetString("formatoFechaObs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FormatoObservadosGD() As String
            Get
                Return ResourceManager.GetString("FormatoObservadosGD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GDactualizado() As String
            Get
                Return ResourceManager.GetString("GDactualizado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lbFecha() As String
            Get
                Return ResourceManager.GetString("lbFecha", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property lbSemana() As String
            Get
                Return ResourceManager.GetString("lbSemana", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property menosNombresDesplegable() As String
            Get
                Return ResourceManager.GetString("menosNombresDesplegable", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msgAtencion() As String
            Get
                Return ResourceManager.GetString("msgAtencion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msgDatosObservados() As String
            Get
                Return ResourceManager.GetString("msgDatosObservados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property msgIndicarEtiqueta() As String
            Get
                Return ResourceManager.GetString("msgIndicarEtiqueta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchivoSeries() As String
            Get
                Return ResourceManager.GetString("NoArchivoSeries", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property noBDGDactualizar() As String
            Get
                Return ResourceManager.GetString("noBDGDactualizar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCoincidenciaCodigos() As String
            Get
                Return ResourceManager.GetString("NoCoincidenciaCodigos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCoincidenciaFechasSeries() As String
            Get
                Return ResourceManager.GetString("NoCoincidenciaFechasSeries", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCoincidenciaTitulos() As String
            Get
                Return ResourceManager.GetString("NoCoincidenciaTitulos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property noFoundObservados() As String
            Get
                Return ResourceManager.GetString("noFoundObservados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoResultadosExportar() As String
            Get
                Return ResourceManager.GetString("NoResultadosExportar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoSerieRepresentar() As String
            Get
                Return ResourceManager.GetString("NoSerieRepresentar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property numColumnResultados() As String
            Get
                Return ResourceManager.GetString("numColumnResultados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property preparandoBDexportar() As String
            Get
                Return ResourceManager.GetString("preparandoBDexportar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property preparandoGarantías() As String
            Get
                Return ResourceManager.GetString("preparandoGarantías", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property preparandoResuladosExportar() As String
            Get
                Return ResourceManager.GetString("preparandoResuladosExportar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property resultadosNoOrganizados() As String
            Get
                Return ResourceManager.GetString("resultadosNoOrganizados", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
