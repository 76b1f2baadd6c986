' Writes the input files for an external rainfall-runoff simulation from database tables: a tagged
' model file with dates, basins, drainage points and aquifers, a list of simulation files, and a
' unit-conversion configuration file. All three functions read the rows of APO_ARCHIVOS_SIMULACION
' for CodModelo 9, ordered by CodArchivo, and pick rows by position to get file names and tags.
' Every query is wrapped in its own AbrirBDA/CerrarBDA pair on the shared mcBDA object, except the
' loop in WriteArchConfig, which keeps one connection open. Each function returns True on success
' and False when an exception is caught, and relies on form fields such as rutadirectorio.
Imports System.IO
Imports System.Math

Partial Public Class Form1
    Inherits System.Windows.Forms.Form

#Region "Definiciones para escritura de Archivos Formateados para modelo"


    ''' <summary>
    ''' Builds the model input file, whose name is the RUTA of the third simulation-file row, and
    ''' returns False early without creating it when Dt_NomCuencas is empty.
    ''' </summary>
    Public Function WriteArchModelo() As Boolean
        If Dt_NomCuencas.Rows.Count = 0 Then
            MsgBox(My.Resources.NoCuencas)
            WriteArchModelo = False
            Exit Function
        End If

        ' Definir archivo a modificar
        mcBDA.AbrirBDA()
        ' Rows are ordered by CodArchivo, so Rows(2) is the third file of model 9. This lookup
        ' runs before the Try, so fewer than three rows throws to the caller instead of returning
        ' False.
        Dim dtArchivosEntrada As DataTable = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        mcBDA.CerrarBDA()
        Dim arch As String = rutadirectorio + "\" + dtArchivosEntrada.Rows(2).Item("RUTA").ToString
        Dim Vline As String

        Try
            ' The False argument truncates any existing file, and Encoding.Default writes in the
            ' system's default code page.
            Using wrt As StreamWriter = New StreamWriter(arch, False, System.Text.Encoding.Default)
                Dim Dt_Aux, Dt_Aux2, Dt_Ptos_Des, Dt_Acui As DataTable

                'Comienza archivo de salida 
                wrt.WriteLine("<APORTACION_DALVOLOR>")

                'Fechas
                wrt.WriteLine("<FECHAS>")
                ' These form values are concatenated with their default string conversion, so
                ' their text format is whatever that conversion gives.
                Vline = "<FORMATO_FECHA>" & numColumnasFecha & "</FORMATO_FECHA>"
                wrt.WriteLine(Vline)
                Vline = "<FECHA_INI>" & FechaIni & "</FECHA_INI>"
                wrt.WriteLine(Vline)
                Vline = "<N_PERIOD>" & numPeriodos & "</N_PERIOD>"
                wrt.WriteLine(Vline)
                Vline = "<ACUMULA>" & Acumulados & "</ACUMULA>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</FECHAS>")

                'Cuencas
                wrt.WriteLine("<CUENCAS>")
                mcBDA.AbrirBDA()
                ' Only basins with a non-null TIPO_MODELO_CUENCA and a matching TAuxEscElem
                ' element are written. N_CUENCAS is this row count, so it always equals the number
                ' of CUENCA blocks that follow.
                Dt_Aux = mcBDA.dtConsultaBD("SELECT APO_CUENCAS.*, TAuxEscElem.NomElem FROM APO_CUENCAS INNER JOIN TAuxEscElem ON APO_CUENCAS.CODIGO_CUENCA = TAuxEscElem.CodElemento WHERE (((APO_CUENCAS.TIPO_MODELO_CUENCA) Is Not Null)) ORDER BY TAuxEscElem.CodElemento;", False)
                mcBDA.CerrarBDA()
                Vline = "<N_CUENCAS>" & Dt_Aux.Rows.Count & "</N_CUENCAS>"
                wrt.WriteLine(Vline)
                For Each r As DataRow In Dt_Aux.Rows
                    wrt.WriteLine("<CUENCA>")
                    Vline = "<CODIGO_CUENCA>" & r.Item("CODIGO_CUENCA") & "</CODIGO_CUENCA>"
                    wrt.WriteLine(Vline)
                    ' The basin name is wrapped in literal double quotes inside the tag.
                    Vline = "<NOMBRE_CUENCA>" & """" & r.Item("NomElem") & """" & "</NOMBRE_CUENCA>"
                    wrt.WriteLine(Vline)
                    Vline = "<SUPERFICIE_CUENCA>" & r.Item("SUPERFICIE_CUENCA") & "</SUPERFICIE_CUENCA>"
                    wrt.WriteLine(Vline)
                    Vline = "<COL_PRECIP>" & r.Item("COL_PRECIP") & "</COL_PRECIP>"
                    wrt.WriteLine(Vline)
                    Vline = "<COL_EVAPO>" & r.Item("COL_EVAPO") & "</COL_EVAPO>"
                    wrt.WriteLine(Vline)
                    Vline = "<COL_TEMP>" & r.Item("COL_TEMP") & "</COL_TEMP>"
                    wrt.WriteLine(Vline)
                    Vline = "<AJ_PRECIP>" & r.Item("AJ_PRECIP") & "</AJ_PRECIP>"
                    wrt.WriteLine(Vline)
                    Vline = "<AJ_ETP>" & r.Item("AJ_ETP") & "</AJ_ETP>"
                    wrt.WriteLine(Vline)
                    Vline = "<AJ_TEMP>" & r.Item("AJ_TEMP") & "</AJ_TEMP>"
                    wrt.WriteLine(Vline)
                    Vline = "<RES_PARCIALES>" & r.Item("RES_PARCIALES") & "</RES_PARCIALES>"
                    wrt.WriteLine(Vline)
                    Vline = "<TIPO_MODELO_CUENCA>" & r.Item("TIPO_MODELO_CUENCA") & "</TIPO_MODELO_CUENCA>"
                    wrt.WriteLine(Vline)

                    'Parametros de cuencas
                    mcBDA.AbrirBDA()
                    ' TIPO_MODELO 0 selects the basin model's parameters, ordered by
                    ' CODIGO_PARAMETRO and joined with a trailing space each. For example, values
                    ' 100 and 0.3 give "<PARAMETROS_CUENCA>100 0.3 </PARAMETROS_CUENCA>", and no
                    ' rows give an empty tag pair.
                    Dt_Aux2 = mcBDA.dtConsultaBD("SELECT APO_PARAMETROS.VALOR_PARAMETRO FROM(APO_PARAMETROS) WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & r("CODIGO_CUENCA") & ") AND ((APO_PARAMETROS.TIPO_MODELO)=0)) ORDER BY APO_PARAMETROS.CODIGO_PARAMETRO; ", False)
                    mcBDA.CerrarBDA()
                    Vline = "<PARAMETROS_CUENCA>"
                    For Each p As DataRow In Dt_Aux2.Rows
                        Vline = Vline & p.Item("VALOR_PARAMETRO") & " "
                    Next
                    Vline = Vline & "</PARAMETROS_CUENCA>"
                    wrt.WriteLine(Vline)

                    'Condiciones iniciales de las cuencas
                    mcBDA.AbrirBDA()
                    ' Initial state values for TIPO_MODELO 0 are built the same way, ordered by
                    ' CODIGO_VARIABLE_ESTADO.
                    Dt_Aux2 = mcBDA.dtConsultaBD("SELECT APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO FROM(APO_VAR_ESTADO) WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & r("CODIGO_CUENCA") & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=0)) ORDER BY APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO;", False)
                    mcBDA.CerrarBDA()
                    Vline = "<COND_INI_VAR_ESTADO>"
                    For Each p As DataRow In Dt_Aux2.Rows
                        Vline = Vline & p.Item("VALOR_VARIABLE_ESTADO") & " "
                    Next
                    Vline = Vline & "</COND_INI_VAR_ESTADO>"
                    wrt.WriteLine(Vline)

                    Vline = "<COD_DESAGUE_SUP>" & r.Item("COD_DESAGUE_SUP") & "</COD_DESAGUE_SUP>"
                    wrt.WriteLine(Vline)
                    Vline = "<COD_ACUIF_DESAGUE>" & r.Item("COD_ACUIF_DESAGUE") & "</COD_ACUIF_DESAGUE>"
                    wrt.WriteLine(Vline)


                    ' The snow block is written only when TIPO_MODELO_NIEVE is nonzero. Its
                    ' parameters and initial states come from the same tables filtered by
                    ' TIPO_MODELO 1 instead of 0.
                    If Not (r("TIPO_MODELO_NIEVE") = 0) Then
                        Vline = "<TIPO_MODELO_NIEVE>" & r.Item("TIPO_MODELO_NIEVE") & "</TIPO_MODELO_NIEVE>"
                        wrt.WriteLine(Vline)

                        'Parametros de cuencas
                        mcBDA.AbrirBDA()
                        Dt_Aux2 = mcBDA.dtConsultaBD("SELECT APO_PARAMETROS.VALOR_PARAMETRO FROM(APO_PARAMETROS) WHERE (((APO_PARAMETROS.CODIGO_CUENCA)=" & r("CODIGO_CUENCA") & ") AND ((APO_PARAMETROS.TIPO_MODELO)=1)) ORDER BY APO_PARAMETROS.CODIGO_PARAMETRO; ", False)
                        mcBDA.CerrarBDA()
                        Vline = "<PARAMETROS_NIEVE>"
                        For Each p As DataRow In Dt_Aux2.Rows
                            Vline = Vline & p.Item("VALOR_PARAMETRO") & " "
                        Next
                        Vline = Vline & "</PARAMETROS_NIEVE>"
                        wrt.WriteLine(Vline)

                        'Condiciones iniciales de las cuencas
                        mcBDA.AbrirBDA()
                        Dt_Aux2 = mcBDA.dtConsultaBD("SELECT APO_VAR_ESTADO.VALOR_VARIABLE_ESTADO FROM(APO_VAR_ESTADO) WHERE (((APO_VAR_ESTADO.CODIGO_CUENCA)=" & r("CODIGO_CUENCA") & ") AND ((APO_VAR_ESTADO.TIPO_MODELO)=1)) ORDER BY APO_VAR_ESTADO.CODIGO_VARIABLE_ESTADO;", False)
                        mcBDA.CerrarBDA()
                        Vline = "<COND_INI_VAR_ESTADO_NIEVE>"
                        For Each p As DataRow In Dt_Aux2.Rows
                            Vline = Vline & p.Item("VALOR_VARIABLE_ESTADO") & " "
                        Next
                        Vline = Vline & "</COND_INI_VAR_ESTADO_NIEVE>"
                        wrt.WriteLine(Vline)
                    End If

                    wrt.WriteLine("</CUENCA>")
                Next
                wrt.WriteLine("</CUENCAS>")

                'Puntos de Desague
                wrt.WriteLine("<PUNTOS_DESAGUE>")
                mcBDA.AbrirBDA()
                ' Every drainage point is written, with no filter and no ORDER BY, so output order
                ' is whatever the database returns.
                Dt_Ptos_Des = mcBDA.dtConsultaBD("SELECT APO_PUNTOS_DESAGUE.* FROM APO_PUNTOS_DESAGUE;", False)
                mcBDA.CerrarBDA()
                Vline = "<N_PTOS_DESAGUE>" & Dt_Ptos_Des.Rows.Count & "</N_PTOS_DESAGUE>"
                wrt.WriteLine(Vline)
                'Si no hay puntos de desague no puede haber acuiferos
                If Dt_Ptos_Des.Rows.Count > 0 Then
                    For Each r As DataRow In Dt_Ptos_Des.Rows
                        wrt.WriteLine("<PTO_DESAGUE>")
                        Vline = "<COD_PTO_DESAGUE>" & r.Item("Cod_puntos_desague") & "</COD_PTO_DESAGUE>"
                        wrt.WriteLine(Vline)
                        Vline = "<NOMBRE_PTO_DESAGUE>" & """" & r.Item("Nombre_puntos_desague") & """" & "</NOMBRE_PTO_DESAGUE>"
                        wrt.WriteLine(Vline)
                        wrt.WriteLine("</PTO_DESAGUE>")
                    Next
                End If
                wrt.WriteLine("</PUNTOS_DESAGUE>")

                'Acuíferos
                wrt.WriteLine("<ACUIFEROS>")
                mcBDA.AbrirBDA()
                Dt_Acui = mcBDA.dtConsultaBD("SELECT APO_ACUIFEROS.* FROM APO_ACUIFEROS;", False)
                mcBDA.CerrarBDA()
                Vline = "<N_ACUIFEROS>" & Dt_Acui.Rows.Count & "</N_ACUIFEROS>"
                wrt.WriteLine(Vline)
                ' As with drainage points, zero aquifers still produces the N_ACUIFEROS line and
                ' an empty list.
                If Dt_Acui.Rows.Count > 0 Then
                    For Each r As DataRow In Dt_Acui.Rows
                        wrt.WriteLine("<ACUIFERO>")
                        Vline = "<CODIGO_ACUIFERO>" & r.Item("cod_acuifero") & "</CODIGO_ACUIFERO>"
                        wrt.WriteLine(Vline)
                        Vline = "<NOMBRE_ACUIFERO>" & """" & r.Item("Nombre_acuifero") & """" & "</NOMBRE_ACUIFERO>"
                        wrt.WriteLine(Vline)
                        wrt.WriteLine("</ACUIFERO>")
                    Next
                End If

                wrt.WriteLine("</ACUIFEROS>")

                'Informacion
                wrt.WriteLine("<INFORMACION>")

                ' The INFORMACION blocks are constant text naming each model's parameters and
                ' state variables; nothing here depends on the database.
                wrt.WriteLine("<TEMEZ>")
                Vline = "<PARAMETROS>Hmax, C, Imax, alfa</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>Ho, Vi</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</TEMEZ>")

                wrt.WriteLine("<SAC>")
                Vline = "<PARAMETROS>uztwm, uzfwm, uzk, pctim, adimp, riva, zperc, rexp, lztwm, lzfsm, lfzpm, lzsk, lzpk, pfree, side, saved, dt</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>uztwc, uzfwc, lztwc, lzfsc, lzfpc, adim</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</SAC>")

                wrt.WriteLine("<HBV>")
                Vline = "<PARAMETROS>beta, FC, PWP, Lmax, k0, k1, k2, kperc</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>Ho, S1, S2</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</HBV>")

                wrt.WriteLine("<GR2M>")
                Vline = "<PARAMETROS>X1, X2</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>S0, R0</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</GR2M>")

                wrt.WriteLine("<GR4J>")
                Vline = "<PARAMETROS>X1, X2, X3, X4</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>S0, R0</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</GR4J>")

                wrt.WriteLine("<AWBM>")
                Vline = "<PARAMETROS>Cave, Bfi, Kb, A1, A2, A3</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>V1, V2, V3, Vacu</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</AWBM>")

                wrt.WriteLine("<Nieve1>")
                Vline = "<PARAMETROS>Tt, DD</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>No</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</Nieve1>")


                wrt.WriteLine("<Nieve2>")
                Vline = "<PARAMETROS>An, Bp, Ocr, Tcp1, Tcp2, Tcr</PARAMETROS>"
                wrt.WriteLine(Vline)
                Vline = "<VE>Ho, O</VE>"
                wrt.WriteLine(Vline)
                wrt.WriteLine("</Nieve2>")

                wrt.WriteLine("</INFORMACION>")


                wrt.WriteLine("</APORTACION_DALVOLOR>")


                ' Using would also dispose the writer; the explicit Close flushes it before the
                ' function returns True.
                wrt.Close()
            End Using

        Catch e As Exception

            ' Because the file was truncated when opened, a failure here can leave a partially
            ' written file behind. The message is shown and False is returned.
            MsgBox(e.Message)
            Return False
        End Try

        Return True

    End Function
    ''' <summary>
    ''' Writes Apo_Archivos.inp, a fixed-name list of the simulation files, each as a tag line, a
    ''' quoted path line and a closing tag line.
    ''' </summary>
    Public Function WriteArchArchivos() As Boolean


        Dim arch As String = rutadirectorio + "\Apo_Archivos.inp"

        Try

            ' The file is created and truncated before the query runs, so a failing query leaves
            ' an empty file and returns False.
            Using wrt As StreamWriter = New StreamWriter(arch, False, System.Text.Encoding.Default)

                mcBDA.AbrirBDA()
                Dim dtArchivosEntrada As DataTable = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
                mcBDA.CerrarBDA()


                ' Uses rows 1 through 9 and skips row 0, so at least ten rows are required; fewer
                ' throws an index error that is caught and returns False. For ETIQUETA X and RUTA
                ' a.txt the lines are <X>, "a.txt" and <\X>.
                For irow As Integer = 1 To 9

                    wrt.WriteLine("<" + dtArchivosEntrada.Rows(irow).Item("ETIQUETA").ToString + ">")

                    wrt.WriteLine("""" + dtArchivosEntrada.Rows(irow).Item("RUTA").ToString + """")

                    wrt.WriteLine("<\" + dtArchivosEntrada.Rows(irow).Item("ETIQUETA").ToString + ">")

                Next

                wrt.Close()
            End Using
        Catch e As Exception

            ' Unlike WriteArchModelo, failures are reported only through the return value, with no
            ' message.
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' Writes the configuration file named by the second simulation-file row (Rows(1)), holding the
    ''' surface/volume unit choice and per-model parameter unit changes.
    ''' </summary>
    Public Function WriteArchConfig() As Boolean

        ' Definir archivo a modificar
        mcBDA.AbrirBDA()
        ' This lookup is outside the Try, so fewer than two rows throws to the caller rather than
        ' returning False.
        Dim dtArchivosEntrada As DataTable = mcBDA.dtConsultaBD("SELECT APO_ARCHIVOS_SIMULACION.* FROM(APO_ARCHIVOS_SIMULACION) WHERE(((APO_ARCHIVOS_SIMULACION.CodModelo) = 9)) ORDER BY APO_ARCHIVOS_SIMULACION.CodArchivo;", False)
        mcBDA.CerrarBDA()
        Dim arch As String = rutadirectorio + "\" + dtArchivosEntrada.Rows(1).Item("RUTA").ToString

        Try
            Using wrt As StreamWriter = New StreamWriter(arch, False, System.Text.Encoding.Default)

                ' Each section is a tag line followed by its value lines; no closing tags are
                ' written in this file.
                wrt.WriteLine("<APO_DALVOLOR>")
                wrt.WriteLine("<VERSION>")
                wrt.WriteLine("1.0")

                ' Cambio de unidades de Superficie y Volumen
                wrt.WriteLine("<UNIDADES_SUPERFICIE_VOLUMEN>")
                mcBDA.AbrirBDA()
                ' Only the first row with Checked = 1 is used. If no unit is checked, Rows(0)
                ' throws, which is caught and returns False.
                Dim dtUnidadesEntrada As DataTable = mcBDA.dtConsultaBD("SELECT APO_UNIDADES.* FROM(APO_UNIDADES) WHERE(APO_UNIDADES.Checked = 1);", False)
                mcBDA.CerrarBDA()
                wrt.WriteLine(dtUnidadesEntrada.Rows(0).Item("Valor").ToString)

                ' Reescritura de los parámetros cambiando unidades si es necesario
                wrt.WriteLine("<CAMBIOS_UNIDADES_PARAMETROS>")

                ' A single connection stays open for the distinct-model query and all per-model
                ' queries in the loop, and is closed after the loop.
                mcBDA.AbrirBDA()
                ' Lists each model label once, excluding those with CODIGO_TIPO_MODELO 0.
                Dim dtTiposUnidadesParamOto As DataTable = mcBDA.dtConsultaBD("SELECT DISTINCT APO_UNIDADES_PARAMETROS.ETIQUETA_MODELO FROM APO_UNIDADES_PARAMETROS WHERE(((APO_UNIDADES_PARAMETROS.CODIGO_TIPO_MODELO)<>0));", False)

                For Each filaModelo As DataRow In dtTiposUnidadesParamOto.Rows

                    ' The label is embedded in a double-quoted SQL literal, and any double quote
                    ' in it is doubled so it stays inside the literal. For example, ab"c becomes
                    ' "ab""c".
                    dtUnidadesEntrada = mcBDA.dtConsultaBD("SELECT APO_UNIDADES_PARAMETROS.* FROM(APO_UNIDADES_PARAMETROS) WHERE(((APO_UNIDADES_PARAMETROS.ETIQUETA_MODELO) = """ & Replace(filaModelo("ETIQUETA_MODELO").ToString, """", """""") & """)) ORDER BY APO_UNIDADES_PARAMETROS.CODIGO_PARAMETRO;", False)

                    wrt.WriteLine("<" & filaModelo("ETIQUETA_MODELO") & ">")
                    Dim stOutput As String = ""
                    For Each r As DataRow In dtUnidadesEntrada.Rows
                        ' Each model's CAMBIO_UNIDADES values, ordered by CODIGO_PARAMETRO, go on
                        ' one line separated by spaces with a trailing space, under that model's
                        ' label tag.
                        stOutput = stOutput & r("CAMBIO_UNIDADES") & " "
                    Next
                    wrt.WriteLine(stOutput)
                Next

                mcBDA.CerrarBDA()

                wrt.Close()
            End Using
        Catch e As Exception

            Return False
        End Try

        Return True

    End Function

#End Region


End Class
