-- The default EvalHid project database, EvalHid.mdb (with the tables of bdDALVOLOR.sql). A new
-- project starts as a copy of it. EvalHid reads some tables by column position: keep the orders.

-- Elements of the project; CodTipoElem 200 = sub-basin.
CREATE TABLE TAuxEscElem (CodEscenario INT, CodElemento INT, CodTipoElem INT, NomElem TEXT, NudoOrigen INT, NudoDestino INT, NumUser INT);

-- One row per sub-basin (CODIGO_CUENCA = CodElemento). TIPO_MODELO_CUENCA Null = no runoff model;
-- 0 in COL_*, TIPO_MODELO_NIEVE, COD_DESAGUE_SUP and COD_ACUIF_DESAGUE = none.
CREATE TABLE APO_CUENCAS (CODIGO_CUENCA INT, SUPERFICIE_CUENCA DOUBLE, COL_PRECIP INT, COL_EVAPO INT, COL_TEMP INT, RES_PARCIALES INT, AJ_PRECIP DOUBLE, AJ_ETP DOUBLE, AJ_TEMP DOUBLE, COD_DESAGUE_SUP INT, COD_ACUIF_DESAGUE INT, TIPO_MODELO_CUENCA INT, TIPO_MODELO_NIEVE INT, DESCRIPCION TEXT, COD_GIS INT);

-- Each sub-basin's parameter and initial state values; TIPO_MODELO 0 = runoff, 1 = snow.
CREATE TABLE APO_PARAMETROS (CODIGO_CUENCA INT, CODIGO_PARAMETRO INT, VALOR_PARAMETRO DOUBLE, TIPO_MODELO INT);
CREATE TABLE APO_VAR_ESTADO (CODIGO_CUENCA INT, CODIGO_VARIABLE_ESTADO INT, VALOR_VARIABLE_ESTADO DOUBLE, TIPO_MODELO INT);

-- The models: CODIGO_TIPO_MODELO (position 0), NOMBRE_TIPO_MODELO, TIPO_MODELO (position 2).
CREATE TABLE APO_TIPO_MODELO (CODIGO_TIPO_MODELO INT, NOMBRE_TIPO_MODELO TEXT, TIPO_MODELO INT);
INSERT INTO APO_TIPO_MODELO VALUES (1, 'TEMEZ', 0), (2, 'SAC', 0), (3, 'HBV', 0), (4, 'GR2M', 0), (5, 'GR4J', 0), (6, 'AWBM', 0), (1, 'Nieve1', 1), (2, 'Nieve2', 1);

-- Each model's parameters and states, in the order of the model file's INFORMACION block.
-- Codes: parameter = model * 100 + 1 + i, state = model * 10 + 1 + i.
CREATE TABLE APO_DEF_PARAMETROS (CODIGO_TIPO_MODELO INT, TIPO_MODELO INT, CODIGO_PARAMETRO INT, NOMBRE_PARAMETRO TEXT, VALORES_DEFECTO DOUBLE, UNIDADES TEXT, NOMBRE_LARGO TEXT);
INSERT INTO APO_DEF_PARAMETROS VALUES
 (1, 0, 101, 'Hmax', 150, 'mm', 'Capacidad máxima de humedad del suelo'),
 (1, 0, 102, 'C', 0.3, '-', 'Coeficiente de excedente'),
 (1, 0, 103, 'Imax', 100, 'mm/mes', 'Infiltración máxima'),
 (1, 0, 104, 'alfa', 0.05, '1/día', 'Coeficiente de descarga del acuífero'),
 (2, 0, 201, 'uztwm', 50, 'mm', 'Capacidad de agua de tensión de la zona superior'),
 (2, 0, 202, 'uzfwm', 40, 'mm', 'Capacidad de agua libre de la zona superior'),
 (2, 0, 203, 'uzk', 0.3, '1/día', 'Coeficiente de vaciado del agua libre de la zona superior'),
 (2, 0, 204, 'pctim', 0.01, '-', 'Fracción impermeable permanente de la cuenca'),
 (2, 0, 205, 'adimp', 0.1, '-', 'Fracción impermeable adicional de la cuenca'),
 (2, 0, 206, 'riva', 0, '-', 'Fracción de la cuenca cubierta por vegetación de ribera'),
 (2, 0, 207, 'zperc', 40, '-', 'Coeficiente de percolación máxima'),
 (2, 0, 208, 'rexp', 2, '-', 'Exponente de la ecuación de percolación'),
 (2, 0, 209, 'lztwm', 130, 'mm', 'Capacidad de agua de tensión de la zona inferior'),
 (2, 0, 210, 'lzfsm', 25, 'mm', 'Capacidad de agua libre suplementaria de la zona inferior'),
 (2, 0, 211, 'lfzpm', 60, 'mm', 'Capacidad de agua libre primaria de la zona inferior'),
 (2, 0, 212, 'lzsk', 0.05, '1/día', 'Coeficiente de vaciado del agua libre suplementaria'),
 (2, 0, 213, 'lzpk', 0.005, '1/día', 'Coeficiente de vaciado del agua libre primaria'),
 (2, 0, 214, 'pfree', 0.3, '-', 'Fracción de la percolación que pasa directamente al agua libre inferior'),
 (2, 0, 215, 'side', 0, '-', 'Relación entre el flujo base profundo y el observado'),
 (2, 0, 216, 'saved', 0, '-', 'Fracción del agua libre inferior no transferible a la tensión'),
 (2, 0, 217, 'dt', 1, 'días', 'Paso de cálculo interno'),
 (3, 0, 301, 'beta', 2, '-', 'Exponente de la recarga del suelo'),
 (3, 0, 302, 'FC', 200, 'mm', 'Capacidad de campo'),
 (3, 0, 303, 'PWP', 140, 'mm', 'Punto de marchitez permanente'),
 (3, 0, 304, 'Lmax', 20, 'mm', 'Umbral del depósito superior para el flujo rápido'),
 (3, 0, 305, 'k0', 0.2, '1/día', 'Coeficiente de flujo rápido'),
 (3, 0, 306, 'k1', 0.1, '1/día', 'Coeficiente de flujo del depósito superior'),
 (3, 0, 307, 'k2', 0.01, '1/día', 'Coeficiente de flujo del depósito inferior'),
 (3, 0, 308, 'kperc', 0.05, '1/día', 'Coeficiente de percolación'),
 (4, 0, 401, 'X1', 380, 'mm', 'Capacidad del depósito de producción'),
 (4, 0, 402, 'X2', 0.8, '-', 'Coeficiente de intercambio subterráneo'),
 (5, 0, 501, 'X1', 350, 'mm', 'Capacidad del depósito de producción'),
 (5, 0, 502, 'X2', 0, 'mm', 'Coeficiente de intercambio subterráneo'),
 (5, 0, 503, 'X3', 90, 'mm', 'Capacidad del depósito de tránsito'),
 (5, 0, 504, 'X4', 1.7, 'días', 'Tiempo base del hidrograma unitario'),
 (6, 0, 601, 'Cave', 150, 'mm', 'Capacidad media de almacenamiento superficial'),
 (6, 0, 602, 'Bfi', 0.4, '-', 'Índice de flujo base'),
 (6, 0, 603, 'Kb', 0.95, '-', 'Constante de recesión del flujo base'),
 (6, 0, 604, 'A1', 0.134, '-', 'Fracción de área del depósito 1'),
 (6, 0, 605, 'A2', 0.433, '-', 'Fracción de área del depósito 2'),
 (6, 0, 606, 'A3', 0.433, '-', 'Fracción de área del depósito 3'),
 (1, 1, 101, 'Tt', 0, 'ºC', 'Temperatura umbral de fusión'),
 (1, 1, 102, 'DD', 3, 'mm/ºC/día', 'Factor grado-día'),
 (2, 1, 201, 'An', 3, 'mm/ºC/día', 'Factor de fusión'),
 (2, 1, 202, 'Bp', 0.05, '-', 'Factor de recongelación'),
 (2, 1, 203, 'Ocr', 0.1, '-', 'Capacidad de retención de agua líquida de la nieve'),
 (2, 1, 204, 'Tcp1', -1, 'ºC', 'Temperatura por debajo de la cual toda la precipitación es nieve'),
 (2, 1, 205, 'Tcp2', 3, 'ºC', 'Temperatura por encima de la cual toda la precipitación es lluvia'),
 (2, 1, 206, 'Tcr', 0, 'ºC', 'Temperatura crítica de fusión');
CREATE TABLE APO_DEF_VAR_ESTADO (CODIGO_TIPO_MODELO INT, TIPO_MODELO INT, CODIGO_VARIABLE_ESTADO INT, NOMBRE_VARIABLE_ESTADO TEXT, VALORES_DEFECTO DOUBLE, UNIDADES TEXT, NOMBRE_LARGO TEXT);
INSERT INTO APO_DEF_VAR_ESTADO VALUES
 (1, 0, 11, 'Ho', 50, 'mm', 'Humedad inicial del suelo'),
 (1, 0, 12, 'Vi', 10, 'mm', 'Almacenamiento inicial del acuífero'),
 (2, 0, 21, 'uztwc', 25, 'mm', 'Agua de tensión inicial de la zona superior'),
 (2, 0, 22, 'uzfwc', 10, 'mm', 'Agua libre inicial de la zona superior'),
 (2, 0, 23, 'lztwc', 65, 'mm', 'Agua de tensión inicial de la zona inferior'),
 (2, 0, 24, 'lzfsc', 10, 'mm', 'Agua libre suplementaria inicial de la zona inferior'),
 (2, 0, 25, 'lzfpc', 30, 'mm', 'Agua libre primaria inicial de la zona inferior'),
 (2, 0, 26, 'adim', 0, 'mm', 'Agua inicial de la fracción impermeable adicional'),
 (3, 0, 31, 'Ho', 100, 'mm', 'Humedad inicial del suelo'),
 (3, 0, 32, 'S1', 10, 'mm', 'Almacenamiento inicial del depósito superior'),
 (3, 0, 33, 'S2', 20, 'mm', 'Almacenamiento inicial del depósito inferior'),
 (4, 0, 41, 'S0', 190, 'mm', 'Nivel inicial del depósito de producción'),
 (4, 0, 42, 'R0', 30, 'mm', 'Nivel inicial del depósito de tránsito'),
 (5, 0, 51, 'S0', 175, 'mm', 'Nivel inicial del depósito de producción'),
 (5, 0, 52, 'R0', 45, 'mm', 'Nivel inicial del depósito de tránsito'),
 (6, 0, 61, 'V1', 0, 'mm', 'Almacenamiento inicial del depósito 1'),
 (6, 0, 62, 'V2', 0, 'mm', 'Almacenamiento inicial del depósito 2'),
 (6, 0, 63, 'V3', 0, 'mm', 'Almacenamiento inicial del depósito 3'),
 (6, 0, 64, 'Vacu', 0, 'mm', 'Almacenamiento inicial del depósito de flujo base'),
 (1, 1, 11, 'No', 0, 'mm', 'Equivalente en agua inicial de la nieve'),
 (2, 1, 21, 'Ho', 0, 'mm', 'Equivalente en agua inicial de la nieve'),
 (2, 1, 22, 'O', 0, 'mm', 'Agua líquida inicial retenida en la nieve');

-- Aquifers and outflow points, read by column position; COD_AQUATOOL links them to the basin-model database,
-- COD_GIS to a point of the map. The keys let the map (FormGIS.VinculaPunto) write back a COD_GIS.
CREATE TABLE APO_ACUIFEROS (cod_acuifero INT PRIMARY KEY, Nombre_acuifero TEXT, COD_GIS INT, COD_AQUATOOL INT);
CREATE TABLE APO_PUNTOS_DESAGUE (Cod_puntos_desague INT PRIMARY KEY, Nombre_puntos_desague TEXT, COD_GIS INT, COD_AQUATOOL INT);

-- The chosen first date, last date and accumulation, as indices of the series' date lists (one row;
-- -1 = none chosen yet).
CREATE TABLE APO_FECHA (FECHA_INI INT, FECHA_FIN INT, ACUMULACION INT);
INSERT INTO APO_FECHA VALUES (-1, -1, -1);

-- Surface and volume units; the Checked row's Valor, written into the config file, is the factor
-- that turns mm over the surface unit into the volume unit.
CREATE TABLE APO_UNIDADES (Codigo INT PRIMARY KEY, Descripcion TEXT, Valor DOUBLE, Checked INT);
INSERT INTO APO_UNIDADES VALUES (1, 'Superficie en km², volumen en hm³', 0.001, 1), (2, 'Superficie en km², volumen en m³', 1000, 0), (3, 'Superficie en ha, volumen en m³', 10, 0);

-- Per model label, the factor each parameter is multiplied by in the config file's units.
CREATE TABLE APO_UNIDADES_PARAMETROS (ETIQUETA_MODELO TEXT, CODIGO_TIPO_MODELO INT, CODIGO_PARAMETRO INT, CAMBIO_UNIDADES DOUBLE);
INSERT INTO APO_UNIDADES_PARAMETROS SELECT NOMBRE_TIPO_MODELO, APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO, CODIGO_PARAMETRO, 1 FROM APO_DEF_PARAMETROS INNER JOIN APO_TIPO_MODELO ON APO_DEF_PARAMETROS.CODIGO_TIPO_MODELO = APO_TIPO_MODELO.CODIGO_TIPO_MODELO AND APO_DEF_PARAMETROS.TIPO_MODELO = APO_TIPO_MODELO.TIPO_MODELO ORDER BY APO_TIPO_MODELO.TIPO_MODELO, CODIGO_PARAMETRO;

-- The project's files (CodModelo 9), read by position and by ETIQUETA (README, "Data layout"). The
-- key lets EditorBDA.dtsetUpdateBD write back a changed RUTA.
CREATE TABLE APO_ARCHIVOS_SIMULACION (CodModelo INT, CodArchivo INT, ETIQUETA TEXT, RUTA TEXT, EXTRA TEXT, PRIMARY KEY (CodModelo, CodArchivo));
INSERT INTO APO_ARCHIVOS_SIMULACION VALUES
 (9, 0, 'RUTA_ESCENARIO', '', ''),
 (9, 1, 'ARCHIVO_CONFIG', 'Apo_Config.inp', ''),
 (9, 2, 'ARCHIVO_MODELOS', 'Apo_Modelos.inp', ''),
 (9, 3, 'ARCHIVO_PRECIPITACION', '', ''),
 (9, 4, 'ARCHIVO_ETP', '', ''),
 (9, 5, 'ARCHIVO_TEMPERATURA', '', ''),
 (9, 6, 'ARCHIVO_RES_APORTACIONES', 'Res_Aportaciones.txt', ''),
 (9, 7, 'ARCHIVO_RES_ACUMULADOS', 'Res_Acumulados.txt', ''),
 (9, 8, 'ARCHIVO_RES_INFILTRACIONES', 'Res_Infiltraciones.txt', ''),
 (9, 9, 'ARCHIVO_RES_PARCIALES', 'Res_Parciales.txt', ''),
 (9, 10, 'RUTA_BD_AQUATOOL', '', ''),
 (9, 11, 'SUSTITUCION', '', '0');
