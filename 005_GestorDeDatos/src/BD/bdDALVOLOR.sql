-- The results tables that the export fills (ControlDatosLib.ExportarResultsToBD): the results
-- template bdDALVOLOR.0, and part of the EvalHid project database.
CREATE TABLE ResulMensualHistor (CodElemento INT, CodEscenario INT, Annio INT, Mes INT, Valor DOUBLE, TipoDato INT, CodDato INT);
CREATE TABLE ResulGarantias (CodEscenario INT, CodElemento INT, XFAV1 DOUBLE, XFAV2 DOUBLE, XFAV10 DOUBLE, GARUTAH DOUBLE, XFALL DOUBLE, GAR DOUBLE, GARV DOUBLE, XDFMX DOUBLE, XDFMX2 DOUBLE, XFALLPH DOUBLE, GARPH DOUBLE, XFAUM DOUBLE, XFAU10 DOUBLE);
