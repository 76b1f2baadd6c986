-- The GD chart template gdgescal0.mdb (ControlDatosLib.GenerarGD): one table, these five columns in this order.
CREATE TABLE Calidad (Contaminante TEXT, Fecha DATETIME, Elemento TEXT, Valor DOUBLE, Tipo TEXT);
