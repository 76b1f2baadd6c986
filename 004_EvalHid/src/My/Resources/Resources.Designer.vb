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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("EvalHid.Resources", GetType(Resources).Assembly)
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
        
        Friend ReadOnly Property access2010() As String
            Get
                Return ResourceManager.GetString("access2010", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ActualizarBD() As String
            Get
                Return ResourceManager.GetString("ActualizarBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ActualizaTabla() As String
            Get
                Return ResourceManager.GetString("ActualizaTabla", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ACuifDupli() As String
            Get
                Return ResourceManager.GetString("ACuifDupli", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AcuiferoYaAnyadido1() As String
            Get
                Return ResourceManager.GetString("AcuiferoYaAnyadido1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AcuiferoYaAnyadido2() As String
            Get
                Return ResourceManager.GetString("AcuiferoYaAnyadido2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Acumula() As String
            Get
                Return ResourceManager.GetString("Acumula", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AjusteETP() As String
            Get
                Return ResourceManager.GetString("AjusteETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AjustePrecip() As String
            Get
                Return ResourceManager.GetString("AjustePrecip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AjusteTemp() As String
            Get
                Return ResourceManager.GetString("AjusteTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AmbasOpc() As String
            Get
                Return ResourceManager.GetString("AmbasOpc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AnyadirCapa() As String
            Get
                Return ResourceManager.GetString("AnyadirCapa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AnyadirUnShape() As String
            Get
                Return ResourceManager.GetString("AnyadirUnShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ArcAporta() As String
            Get
                Return ResourceManager.GetString("ArcAporta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ArchivProyectYaExiste() As String
            Get
                Return ResourceManager.GetString("ArchivProyectYaExiste", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property AreaNoString() As String
            Get
                Return ResourceManager.GetString("AreaNoString", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property atencion() As String
            Get
                Return ResourceManager.GetString("atencion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BaseDatos() As String
            Get
                Return ResourceManager.GetString("BaseDatos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BD_GuardadaEn() As String
            Get
                Return ResourceManager.GetString("BD_GuardadaEn", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDIncorrecta() As String
            Get
                Return ResourceManager.GetString("BDIncorrecta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDIncorrecta2() As String
            Get
                Return ResourceManager.GetString("BDIncorrecta2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BDOriginal() As String
            Get
                Return ResourceManager.GetString("BDOriginal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorraAcuif() As String
            Get
                Return ResourceManager.GetString("BorraAcuif", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorraAcuifMult() As String
            Get
                Return ResourceManager.GetString("BorraAcuifMult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorraDesag() As String
            Get
                Return ResourceManager.GetString("BorraDesag", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorraDesagMult() As String
            Get
                Return ResourceManager.GetString("BorraDesagMult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorrarCapaTools() As String
            Get
                Return ResourceManager.GetString("BorrarCapaTools", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BorrarShapes() As String
            Get
                Return ResourceManager.GetString("BorrarShapes", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BusquedaArch_Titulo() As String
            Get
                Return ResourceManager.GetString("BusquedaArch_Titulo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BusquedaArchivos() As String
            Get
                Return ResourceManager.GetString("BusquedaArchivos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property BusquedaArchTemp() As String
            Get
                Return ResourceManager.GetString("BusquedaArchTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Calcular() As String
            Get
                Return ResourceManager.GetString("Calcular", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CambioUbicProy() As String
            Get
                Return ResourceManager.GetString("CambioUbicProy", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoDirectorio() As String
            Get
                Return ResourceManager.GetString("CapaNoDirectorio", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoPoligono() As String
            Get
                Return ResourceManager.GetString("CapaNoPoligono", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoPunto() As String
            Get
                Return ResourceManager.GetString("CapaNoPunto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoTipoPoligonal() As String
            Get
                Return ResourceManager.GetString("CapaNoTipoPoligonal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoTipoPunto() As String
            Get
                Return ResourceManager.GetString("CapaNoTipoPunto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapaNoTipPuntoSuper() As String
            Get
                Return ResourceManager.GetString("CapaNoTipPuntoSuper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapasNoCargadas() As String
            Get
                Return ResourceManager.GetString("CapasNoCargadas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CapasNoEncontradas() As String
            Get
                Return ResourceManager.GetString("CapasNoEncontradas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CargarObservados() As String
            Get
                Return ResourceManager.GetString("CargarObservados", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBNinguna() As String
            Get
                Return ResourceManager.GetString("CBNinguna", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CBNinguno() As String
            Get
                Return ResourceManager.GetString("CBNinguno", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CeldaBlanco() As String
            Get
                Return ResourceManager.GetString("CeldaBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CeldaNoBlanco() As String
            Get
                Return ResourceManager.GetString("CeldaNoBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumETP() As String
            Get
                Return ResourceManager.GetString("ColumETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumnaInteger() As String
            Get
                Return ResourceManager.GetString("ColumnaInteger", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumnasETP() As String
            Get
                Return ResourceManager.GetString("ColumnasETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumnasPrecip() As String
            Get
                Return ResourceManager.GetString("ColumnasPrecip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumnasTemp() As String
            Get
                Return ResourceManager.GetString("ColumnasTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumPrecip() As String
            Get
                Return ResourceManager.GetString("ColumPrecip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ColumTemp() As String
            Get
                Return ResourceManager.GetString("ColumTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ContenidoCeldaIncorrecto() As String
            Get
                Return ResourceManager.GetString("ContenidoCeldaIncorrecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopiarAdirectorio() As String
            Get
                Return ResourceManager.GetString("CopiarAdirectorio", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CopiarArchivo() As String
            Get
                Return ResourceManager.GetString("CopiarArchivo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CuencaDupli() As String
            Get
                Return ResourceManager.GetString("CuencaDupli", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property CuencSinModelo() As String
            Get
                Return ResourceManager.GetString("CuencSinModelo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DebeSeleccSubc() As String
            Get
                Return ResourceManager.GetString("DebeSeleccSubc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DebeSelePDS() As String
            Get
                Return ResourceManager.GetString("DebeSelePDS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DejarEditar() As String
            Get
                Return ResourceManager.GetString("DejarEditar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DesagDupli() As String
            Get
                Return ResourceManager.GetString("DesagDupli", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Descripcion() As String
            Get
                Return ResourceManager.GetString("Descripcion", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DirectNoExiste() As String
            Get
                Return ResourceManager.GetString("DirectNoExiste", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DirMismCarpeta() As String
            Get
                Return ResourceManager.GetString("DirMismCarpeta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property DirMismoPRoyecto() As String
            Get
                Return ResourceManager.GetString("DirMismoPRoyecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EliminarCuenc() As String
            Get
                Return ResourceManager.GetString("EliminarCuenc", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EliminarCuencMult() As String
            Get
                Return ResourceManager.GetString("EliminarCuencMult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EnProceso() As String
            Get
                Return ResourceManager.GetString("EnProceso", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorAportaAquatool() As String
            Get
                Return ResourceManager.GetString("errorAportaAquatool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorBD() As String
            Get
                Return ResourceManager.GetString("ErrorBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorBDAquaTool() As String
            Get
                Return ResourceManager.GetString("errorBDAquaTool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCalculo() As String
            Get
                Return ResourceManager.GetString("errorCalculo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCalculo2() As String
            Get
                Return ResourceManager.GetString("errorCalculo2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCambioUnidades() As String
            Get
                Return ResourceManager.GetString("errorCambioUnidades", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorCargarShape() As String
            Get
                Return ResourceManager.GetString("errorCargarShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorContinuar() As String
            Get
                Return ResourceManager.GetString("ErrorContinuar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorETP() As String
            Get
                Return ResourceManager.GetString("ErrorETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorFechas() As String
            Get
                Return ResourceManager.GetString("ErrorFechas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorPrec() As String
            Get
                Return ResourceManager.GetString("ErrorPrec", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property errorRutas() As String
            Get
                Return ResourceManager.GetString("errorRutas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ErrorTemp() As String
            Get
                Return ResourceManager.GetString("ErrorTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property EscenarioDefecto() As String
            Get
                Return ResourceManager.GetString("EscenarioDefecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ETPDirTrabajo() As String
            Get
                Return ResourceManager.GetString("ETPDirTrabajo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ETPmodificads() As String
            Get
                Return ResourceManager.GetString("ETPmodificads", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Factor() As String
            Get
                Return ResourceManager.GetString("Factor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltaETP() As String
            Get
                Return ResourceManager.GetString("FaltaETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltaInfo() As String
            Get
                Return ResourceManager.GetString("FaltaInfo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltanArchivos() As String
            Get
                Return ResourceManager.GetString("FaltanArchivos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FaltaPrec() As String
            Get
                Return ResourceManager.GetString("FaltaPrec", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FechaFin() As String
            Get
                Return ResourceManager.GetString("FechaFin", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FechaIni() As String
            Get
                Return ResourceManager.GetString("FechaIni", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FechasModificadas() As String
            Get
                Return ResourceManager.GetString("FechasModificadas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterBD() As String
            Get
                Return ResourceManager.GetString("FilterBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property FilterBDyTodo() As String
            Get
                Return ResourceManager.GetString("FilterBDyTodo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GuardarCapas() As String
            Get
                Return ResourceManager.GetString("GuardarCapas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GuardarCerrar() As String
            Get
                Return ResourceManager.GetString("GuardarCerrar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property GuardCambiosTablResum() As String
            Get
                Return ResourceManager.GetString("GuardCambiosTablResum", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderDescrip() As String
            Get
                Return ResourceManager.GetString("HeaderDescrip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderNom() As String
            Get
                Return ResourceManager.GetString("HeaderNom", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderUnid() As String
            Get
                Return ResourceManager.GetString("HeaderUnid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property HeaderValor() As String
            Get
                Return ResourceManager.GetString("HeaderValor", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property IndicarEscenario() As String
            Get
                Return ResourceManager.GetString("IndicarEscenario", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Info_asigPDS() As String
            Get
                Return ResourceManager.GetString("Info_asigPDS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property InfoSubcuenca() As String
            Get
                Return ResourceManager.GetString("InfoSubcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LabelSi() As String
            Get
                Return ResourceManager.GetString("LabelSi", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinkPDSubr() As String
            Get
                Return ResourceManager.GetString("LinkPDSubr", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinkPDSuper() As String
            Get
                Return ResourceManager.GetString("LinkPDSuper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property LinkSubcuenca() As String
            Get
                Return ResourceManager.GetString("LinkSubcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModelAquatool() As String
            Get
                Return ResourceManager.GetString("ModelAquatool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModelEscorrentia() As String
            Get
                Return ResourceManager.GetString("ModelEscorrentia", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ModelNieve() As String
            Get
                Return ResourceManager.GetString("ModelNieve", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NeceRutaCorrecta() As String
            Get
                Return ResourceManager.GetString("NeceRutaCorrecta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchETP() As String
            Get
                Return ResourceManager.GetString("NoArchETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchNeces() As String
            Get
                Return ResourceManager.GetString("NoArchNeces", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchPrecip() As String
            Get
                Return ResourceManager.GetString("NoArchPrecip", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchResult() As String
            Get
                Return ResourceManager.GetString("NoArchResult", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoArchTemp() As String
            Get
                Return ResourceManager.GetString("NoArchTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoBDdefecto() As String
            Get
                Return ResourceManager.GetString("NoBDdefecto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCapasPunto() As String
            Get
                Return ResourceManager.GetString("NoCapasPunto", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCapasSuperficie() As String
            Get
                Return ResourceManager.GetString("NoCapasSuperficie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCharter() As String
            Get
                Return ResourceManager.GetString("NoCharter", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoCuencas() As String
            Get
                Return ResourceManager.GetString("NoCuencas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NocuencasSimular() As String
            Get
                Return ResourceManager.GetString("NocuencasSimular", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoDatos() As String
            Get
                Return ResourceManager.GetString("NoDatos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoExisteRuta() As String
            Get
                Return ResourceManager.GetString("NoExisteRuta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInfoAportaAquatool() As String
            Get
                Return ResourceManager.GetString("NoInfoAportaAquatool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInfoBDAquatool() As String
            Get
                Return ResourceManager.GetString("NoInfoBDAquatool", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInfoNecesCuencas() As String
            Get
                Return ResourceManager.GetString("NoInfoNecesCuencas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInfoNecesPDSubt() As String
            Get
                Return ResourceManager.GetString("NoInfoNecesPDSubt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoInfoNecesPDSuper() As String
            Get
                Return ResourceManager.GetString("NoInfoNecesPDSuper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Nombre_Recortado() As String
            Get
                Return ResourceManager.GetString("Nombre_Recortado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NombreNoValido() As String
            Get
                Return ResourceManager.GetString("NombreNoValido", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomNoBlanco() As String
            Get
                Return ResourceManager.GetString("NomNoBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomNoMas50() As String
            Get
                Return ResourceManager.GetString("NomNoMas50", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomObservaddos() As String
            Get
                Return ResourceManager.GetString("NomObservaddos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NomSubcuenca() As String
            Get
                Return ResourceManager.GetString("NomSubcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoReconoceShape() As String
            Get
                Return ResourceManager.GetString("NoReconoceShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoRutaCapasBlanco() As String
            Get
                Return ResourceManager.GetString("NoRutaCapasBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoRutaDirectorio() As String
            Get
                Return ResourceManager.GetString("NoRutaDirectorio", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoRutasBlanco() As String
            Get
                Return ResourceManager.GetString("NoRutasBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NoShapeBorrar() As String
            Get
                Return ResourceManager.GetString("NoShapeBorrar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property NovaloresRepetidos() As String
            Get
                Return ResourceManager.GetString("NovaloresRepetidos", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Parametros() As String
            Get
                Return ResourceManager.GetString("Parametros", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamHBV() As String
            Get
                Return ResourceManager.GetString("ParamHBV", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamNiev1() As String
            Get
                Return ResourceManager.GetString("ParamNiev1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamNiev2() As String
            Get
                Return ResourceManager.GetString("ParamNiev2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamSAC() As String
            Get
                Return ResourceManager.GetString("ParamSAC", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ParamTemez() As String
            Get
                Return ResourceManager.GetString("ParamTemez", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Parciales() As String
            Get
                Return ResourceManager.GetString("Parciales", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDSubt() As String
            Get
                Return ResourceManager.GetString("PDSubt", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDSubtAgregado() As String
            Get
                Return ResourceManager.GetString("PDSubtAgregado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDSuper() As String
            Get
                Return ResourceManager.GetString("PDSuper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PDSuperAgregado() As String
            Get
                Return ResourceManager.GetString("PDSuperAgregado", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PrecDirTrabajo() As String
            Get
                Return ResourceManager.GetString("PrecDirTrabajo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PreciptModificadas() As String
            Get
                Return ResourceManager.GetString("PreciptModificadas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ProblemBDGIS() As String
            Get
                Return ResourceManager.GetString("ProblemBDGIS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PtoDesagueYaAnyadido() As String
            Get
                Return ResourceManager.GetString("PtoDesagueYaAnyadido", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property PuntoDecimal() As String
            Get
                Return ResourceManager.GetString("PuntoDecimal", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Reemplazar_Titulo() As String
            Get
                Return ResourceManager.GetString("Reemplazar_Titulo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReemplazarArchivo() As String
            Get
                Return ResourceManager.GetString("ReemplazarArchivo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ReiniciarEvalHid() As String
            Get
                Return ResourceManager.GetString("ReiniciarEvalHid", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RutaCapa() As String
            Get
                Return ResourceManager.GetString("RutaCapa", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property rutaDirecSigue() As String
            Get
                Return ResourceManager.GetString("rutaDirecSigue", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RutaNoBlanco() As String
            Get
                Return ResourceManager.GetString("RutaNoBlanco", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RutaNoExiste() As String
            Get
                Return ResourceManager.GetString("RutaNoExiste", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property RutaNuevProNoValida() As String
            Get
                Return ResourceManager.GetString("RutaNuevProNoValida", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SegCancelar() As String
            Get
                Return ResourceManager.GetString("SegCancelar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecArcDe() As String
            Get
                Return ResourceManager.GetString("SelecArcDe", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecArcObs() As String
            Get
                Return ResourceManager.GetString("SelecArcObs", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecBD() As String
            Get
                Return ResourceManager.GetString("SelecBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccArcDeETP() As String
            Get
                Return ResourceManager.GetString("SeleccArcDeETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccArcDePrec() As String
            Get
                Return ResourceManager.GetString("SeleccArcDePrec", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccArcDeTemp() As String
            Get
                Return ResourceManager.GetString("SeleccArcDeTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecCarpeta() As String
            Get
                Return ResourceManager.GetString("SelecCarpeta", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Seleccionar1Subcuenca() As String
            Get
                Return ResourceManager.GetString("Seleccionar1Subcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccionarAcuifero() As String
            Get
                Return ResourceManager.GetString("SeleccionarAcuifero", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccionarPtoDesague() As String
            Get
                Return ResourceManager.GetString("SeleccionarPtoDesague", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SeleccionarSubcuenca() As String
            Get
                Return ResourceManager.GetString("SeleccionarSubcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecCuenca() As String
            Get
                Return ResourceManager.GetString("SelecCuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecModelAqua() As String
            Get
                Return ResourceManager.GetString("SelecModelAqua", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecModelo() As String
            Get
                Return ResourceManager.GetString("SelecModelo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecModelParam() As String
            Get
                Return ResourceManager.GetString("SelecModelParam", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SelecNomGuardar() As String
            Get
                Return ResourceManager.GetString("SelecNomGuardar", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SinFiltro() As String
            Get
                Return ResourceManager.GetString("SinFiltro", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SoloUnPDS() As String
            Get
                Return ResourceManager.GetString("SoloUnPDS", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubConNieSinTemp() As String
            Get
                Return ResourceManager.GetString("SubConNieSinTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Subcuenca() As String
            Get
                Return ResourceManager.GetString("Subcuenca", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubCuencaNoAgregada() As String
            Get
                Return ResourceManager.GetString("SubCuencaNoAgregada", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubCuencaNoAnyadida() As String
            Get
                Return ResourceManager.GetString("SubCuencaNoAnyadida", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubcuencaYaAnyadida1() As String
            Get
                Return ResourceManager.GetString("SubcuencaYaAnyadida1", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubcuencaYaAnyadida2() As String
            Get
                Return ResourceManager.GetString("SubcuencaYaAnyadida2", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property SubSinColumnas() As String
            Get
                Return ResourceManager.GetString("SubSinColumnas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property Superficie() As String
            Get
                Return ResourceManager.GetString("Superficie", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TempDirTrabajo() As String
            Get
                Return ResourceManager.GetString("TempDirTrabajo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property TempModificadas() As String
            Get
                Return ResourceManager.GetString("TempModificadas", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property UnicoShape() As String
            Get
                Return ResourceManager.GetString("UnicoShape", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ValorAJETP() As String
            Get
                Return ResourceManager.GetString("ValorAJETP", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ValorAJPrec() As String
            Get
                Return ResourceManager.GetString("ValorAJPrec", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ValorAJTemp() As String
            Get
                Return ResourceManager.GetString("ValorAJTemp", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ValorErroneo() As String
            Get
                Return ResourceManager.GetString("ValorErroneo", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property ValorSuper() As String
            Get
                Return ResourceManager.GetString("ValorSuper", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property VersionBD() As String
            Get
                Return ResourceManager.GetString("VersionBD", resourceCulture)
            End Get
        End Property
        
        Friend ReadOnly Property YaID_EvalHid() As String
            Get
                Return ResourceManager.GetString("YaID_EvalHid", resourceCulture)
            End Get
        End Property
    End Module
End Namespace
