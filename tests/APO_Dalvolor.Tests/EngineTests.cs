/*
 * Checks the Module1 engine at three levels: single model steps against hand-computed numbers, the
 * error codes from basin validation, and a whole run of Main over a small project folder. Step
 * routines take their state variables by address, update them in place and write their outputs
 * through the remaining pointers. The Main test writes every input file into a temporary folder
 * and makes it the current directory while Main runs. It restores the previous directory before
 * deleting the folder.
 */
using System;
using System.IO;
using System.Linq;
using Xunit;

public class EngineTests
{
    /// <summary>
    /// Outputs are rounded to six decimals so that floating-point noise does not break the
    /// element-by-element sequence equality.
    /// </summary>
    [Fact]
    public unsafe void SacramentoHbvSnowAndGr2mSteps_GiveHandCheckedValues()
    {
        // Sacramento: 10% of the rain runs off the impervious area, the rest fills upper tension
        // water after its evaporation share 10/50·5 = 1, taken over the pervious 90%.
        double uztwc = 10, uzfwc = 0, lztwc = 0, lzfsc = 0, lzfpc = 0, adimc = 0, surf, grnd, tet, inf, fout;
        Module1.FLAND1(10, 5, 1, &uztwc, &uzfwc, &lztwc, &lzfsc, &lzfpc, &adimc, 50, 20, 0.3, 0.1, 0, 0, 10, 2, 100, 50, 100, 0.1, 0.01, 0.3, 0, 0.3, &surf, &grnd, &tet, &inf, &fout);
        Assert.Equal(new[] { 18, 1, 0, 0.9 }, new[] { uztwc, surf, grnd, tet }.Select(v => Math.Round(v, 6)));

        // HBV: (50/100)^2·30 = 7.5 effective rain; quick flow (20-10)·0.5, interflow 20·0.2,
        // percolation 20·0.1, baseflow 10·0.1.
        double h = 50, su = 20, sl = 10, pefec, etr, ii, esup, esub, aport;
        // HBV: etr 5, so h = 50 + 30 - 7.5 - 5 = 67.5. su = 20 + 7.5 - 5 - 4 - 2 = 16.5, and sl =
        // 10 + 2 - 1 = 11. esup 9 is quick flow plus interflow, and aport adds esub for 10.
        Module1.HBV_Temp(30, 5, &h, &su, &sl, &pefec, 2, 100, 50, 10, 0.5, 0.2, 0.1, 0.1, &etr, &ii, &esup, &esub, &aport, 0);
        Assert.Equal(new[] { 67.5, 16.5, 11, 9, 1, 10 }, new[] { h, su, sl, esup, esub, aport }.Select(v => Math.Round(v, 6)));

        // Snow 1: 5 degrees above Tt melt 15 of the 20 stored.
        double snow = 20, liquid;
        // liquid 25 is the 10 of rain plus the 15 of melt.
        Module1.Nieve1_Temp(10, 5, &liquid, &snow, 0, 3);
        Assert.Equal(new double[] { 25, 5 }, new[] { liquid, snow });

        // Snow 2: all rain at 4 degrees; melt (10·0.01+1)·2·4 = 8.8 is held in the pack as liquid.
        double pack = 50, ratio = 0;
        // The pack loses the 8.8 of melt to 41.2. The 18.8 of rain and melt it keeps as liquid
        // gives ratio 18.8 / 41.2 = 0.456311, so nothing leaves as liquid.
        Module1.Nieve2_Temp(10, 4, &liquid, &pack, &ratio, 2, 0.01, 0.1, 0, 2, 0);
        Assert.Equal(new[] { 0, 41.2, 0.456311 }, new[] { liquid, pack, ratio }.Select(v => Math.Round(v, 6)));

        // GR2M: P 80, E 60, S 100, R 20, X1 300, X2 1.
        double s = 100, r = 20, q;
        // These are the same P, E, S and X1 as the Paso test, where evaporation takes S from
        // 163.9212 to 120.7561. The final store of 118.239581 asserted here is lower still.
        Module1.Gr2m_Temp(80, 60, &s, &r, 300, 1, &q);
        Assert.Equal(new[] { 15.108192, 118.239581, 23.487101 }, new[] { q, s, r }.Select(v => Math.Round(v, 6)));
    }

    [Fact]
    public unsafe void TemezGr4jAndAwbmSteps_GiveHandCheckedValues()
    {
        // Temez: P0 = 0.5·(100-50) = 25, excess 55²/110 = 27.5, infiltration 20·27.5/47.5.
        double h = 50, v = 10, etr, ii, esup, esub, aport;
        // etr takes the full 30, so h = 50 + 80 - 27.5 - 30 = 72.5, and esup = 27.5 - 11.578947.
        // The store balance gives esub: 10 + 11.578947 - 20.06261 = 1.516338.
        Module1.Temez_Temp(80, 30, &h, &v, 100, 0.5, 20, 0.1, &etr, &ii, &esup, &esub, &aport, 0);
        Assert.Equal(new[] { 30, 72.5, 11.578947, 15.921053, 20.06261, 1.516338 }, new[] { etr, h, ii, esup, v, esub }.Select(x => Math.Round(x, 6)));
        // With an external aquifer the infiltration leaves the basin and the aquifer store stays empty.
        h = 50;
        v = 10;
        // The last argument 1 routes the infiltration out of the basin, so aport is esup alone.
        Module1.Temez_Temp(80, 30, &h, &v, 100, 0.5, 20, 0.1, &etr, &ii, &esup, &esub, &aport, 1);
        Assert.Equal(new[] { 0, 0, 15.921053 }, new[] { v, esub, aport }.Select(x => Math.Round(x, 6)));

        // GR4J: X1 100, X2 1, X3 50, X4 1.5, S 40, R 20, P 30, E 5, unit hydrographs empty.
        double s = 40, r = 20, qd, qr, q;
        // The array lengths match X4 1.5: two ordinates for the first unit hydrograph and three
        // for the second. The step updates them in place, and they carry routed water into later
        // calls.
        double[] hu1 = new double[2], hu2 = new double[3];
        Module1.Gr4j_Temp(30, 5, &s, &r, 100, 1, 50, 1.5, hu1, hu2, &etr, &qd, &qr, &q);
        Assert.Equal(new[] { 58.669499, 21.901661, 0.155340, 0.206349, 0.361689 }, new[] { s, r, qd, qr, q }.Select(x => Math.Round(x, 6)));
        // The part of the first hydrograph beyond one period, 1 - (1/1.5)^2.5, waits for the next.
        Assert.Equal(0.9 * 6.330501 * (1 - Math.Pow(1 / 1.5, 2.5)), hu1[0], 5);

        // AWBM: capacities 0.01·100/0.134, 0.33·100/0.433, 0.66·100/0.433; the two smaller stores spill.
        double v1 = 5, v2 = 70, v3 = 100, vacu = 10;
        // v3 ends at 100 + 20 - 5 = 115, below its capacity of about 152.4, so it does not spill.
        // The excess is shared equally, 2.7425 each to ii and esup. esub = (10 + 2.7425)·0.1 =
        // 1.27425, leaving vacu at 11.46825.
        Module1.Awbm_Temp(20, 5, &v1, &v2, &v3, &vacu, 100, 0.5, 0.9, 0.134, 0.433, 0.433, &etr, &ii, &esup, &esub, &aport, 0);
        Assert.Equal(new[] { 5, 2.7425, 2.7425, 1.27425, 11.46825, 115 }, new[] { etr, ii, esup, esub, vacu, v3 }.Select(x => Math.Round(x, 6)));
    }

    [Fact]
    public void Paso_GivesAGr2mBasinItsEvapotranspiration()
    {
        // P 80, E 60, S 100, X1 300: after rain (300·tanh(80/300) + 100)/(1 + 100·tanh(80/300)/300)
        // = 163.9212; after evaporation (1 - tanh(0.2))·163.9212/(1 + (1 - 163.9212/300)·tanh(0.2))
        // = 120.7561; ETR is the difference.
        Cuenca c = new Cuenca();
        // Model type 4 makes Paso use the Gr2m state set on the next line. Element 4 of the
        // returned array is the ETR, 163.9212 - 120.7561.
        c.Datos.TIPO_MODELO_CUENCA = 4;
        c.Gr2m = new Modelo_gr2m { S = 100, R = 20, X1 = 300, X5 = 1 };
        Assert.Equal(43.1651, Math.Round(Module1.Paso(c, 80, 60, 0)[4], 4));
    }

    /// <summary>
    /// Valida returns 0 when every check passes and otherwise the first failing code. In the first
    /// row the initial moisture 150 exceeds the first parameter 100, giving 303. A model type of 7,
    /// or too few states, gives 1.
    /// </summary>
    [Theory]
    [InlineData(1, "100 0.5 20 0.1", "150 0", 0, "", "", 303)]
    [InlineData(1, "100 0.5 20 0.1", "50", 0, "", "", 1)]
    [InlineData(2, "50 20 0.3 0.1 0 0 10 2 100 50 100 0.1 0.01 0.3 0 0.3 1", "60 0 0 0 0 0", 0, "", "", 333)]
    [InlineData(3, "2 100 50 10 0.5 1.2 0.1 0.1", "50 20 10", 0, "", "", 323)]
    [InlineData(4, "300 1", "400 20", 0, "", "", 503)]
    [InlineData(5, "100 1 50 1.5", "40 60", 0, "", "", 344)]
    [InlineData(6, "100 0.5 1.5 0.134 0.433 0.433", "0 0 0 0", 0, "", "", 353)]
    [InlineData(3, "2 100 50 10 0.5 0.2 0.1 0.1", "50 20 10", 1, "0 3", "-1", 421)]
    [InlineData(3, "2 100 50 10 0.5 0.2 0.1 0.1", "50 20 10", 2, "2 0.01 0.1 0 -1 0", "0 0", 423)]
    [InlineData(7, "", "", 0, "", "", 1)]
    [InlineData(1, "100 0.5 20 0.1", "50 10", 0, "", "", 0)]
    public void Valida_GivesTheFirstFailingCode(int model, string parameters, string states, int snow, string snowParameters, string snowStates, int expected)
    {
        // Numeros turns each space-separated string into the parameter and state arrays.
        Cuenca c = new Cuenca { Parametros = Module1.Numeros(parameters), Estados = Module1.Numeros(states), ParametrosNieve = Module1.Numeros(snowParameters), EstadosNieve = Module1.Numeros(snowStates) };
        c.Datos.TIPO_MODELO_CUENCA = model;
        c.Datos.TIPO_MODELO_NIEVE = snow;
        c.Datos.COL_PRECIP = 2;
        c.Datos.COL_EVAPO = 2;
        // The last two arguments are the column counts checked against COL_PRECIP and COL_EVAPO,
        // both 2, so only a count below 2 fails.
        Assert.Equal(expected, Module1.Valida(c, 2, 2));
        // The column check comes after the model: precipitation, then ETP, beyond the series files.
        if (expected == 0)
        {
            Assert.Equal(410, Module1.Valida(c, 1, 2));
            Assert.Equal(411, Module1.Valida(c, 2, 1));
        }
    }

    [Fact]
    public void Main_RunsAProjectFolder_AndReportsABadBasin()
    {
        // The folder name is fixed, so each run reuses and then deletes the same temporary
        // directory.
        string folder = Path.Combine(Path.GetTempPath(), "apo_dalvolor_test");
        Directory.CreateDirectory(folder);
        // Apo_etiquetas.inp must be deployed beside the test assembly, since it is copied from
        // there.
        File.Copy(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Apo_etiquetas.inp"), Path.Combine(folder, "Apo_etiquetas.inp"), true);
        string[] tags = { "CONFIG", "MODELOS", "PRECIPITACION", "ETP", "TEMPERATURA", "RES_APORTACIONES", "RES_ACUMULADOS", "RES_INFILTRACIONES", "RES_PARCIALES" };
        // Each tag maps to a file named after the tag, such as CONFIG.txt.
        Write(folder, "Apo_Archivos.inp", string.Concat(tags.Select(t => "<ARCHIVO_" + t + ">\n\"" + t + ".txt\"\n<\\ARCHIVO_" + t + ">\n")));
        // A surface-volume factor of 0.001 turns mm over km² into hm³. The eight 1s leave the HBV
        // parameters unchanged.
        Write(folder, "CONFIG.txt", "<APO_DALVOLOR>\n<VERSION>\n1.0\n<UNIDADES_SUPERFICIE_VOLUMEN>\n0.001\n<CAMBIOS_UNIDADES_PARAMETROS>\n<HBV>\n1 1 1 1 1 1 1 1 \n");
        // The October row comes before FECHA_INI 11 2000, so the two periods read are November and
        // December.
        Write(folder, "PRECIPITACION.txt", Series("10 2000 1 1\n11 2000 80 30\n12 2000 10 5\n"));
        Write(folder, "ETP.txt", Series("10 2000 1 1\n11 2000 30 5\n12 2000 10 5\n"));
        Write(folder, "TEMPERATURA.txt", Series("10 2000 1 1\n11 2000 -1 0\n12 2000 5 5\n"));
        // Temez under snow on an outflow point of its own, HBV draining into the outflow point
        // and recharging the aquifer.
        string model = "<FECHAS>\n<FORMATO_FECHA>2</FORMATO_FECHA>\n<FECHA_INI>11 2000</FECHA_INI>\n<N_PERIOD>2</N_PERIOD>\n<ACUMULA>2</ACUMULA>\n</FECHAS>\n<CUENCAS>\n"
            + Basin(1001, "Alta", 1, "100 0.5 20 0.1", "50 10", 0, "<TIPO_MODELO_NIEVE>1</TIPO_MODELO_NIEVE>\n<PARAMETROS_NIEVE>0 3 </PARAMETROS_NIEVE>\n<COND_INI_VAR_ESTADO_NIEVE>20 </COND_INI_VAR_ESTADO_NIEVE>\n")
            + Basin(1002, "Baja", 3, "2 100 50 10 0.5 0.2 0.1 0.1", "50 20 10", 7, "")
            + "</CUENCAS>\n<PUNTOS_DESAGUE>\n<PTO_DESAGUE>\n<COD_PTO_DESAGUE>1</COD_PTO_DESAGUE>\n<NOMBRE_PTO_DESAGUE>\"Salida\"</NOMBRE_PTO_DESAGUE>\n</PTO_DESAGUE>\n</PUNTOS_DESAGUE>\n"
            + "<ACUIFEROS>\n<ACUIFERO>\n<CODIGO_ACUIFERO>7</CODIGO_ACUIFERO>\n<NOMBRE_ACUIFERO>\"Acuifero\"</NOMBRE_ACUIFERO>\n</ACUIFERO>\n</ACUIFEROS>\n";
        Write(folder, "MODELOS.txt", model);
        string current = Directory.GetCurrentDirectory();
        try
        {
            Directory.SetCurrentDirectory(folder);
            Assert.Equal(0, Module1.Main());
            Assert.Equal("****Fin de simulación****", File.ReadAllLines("Apo_errores.sal").Last());
            // November: Temez gives 10·(1-e^-0.1) of underground flow over 100 km² and HBV 9 of
            // surface flow over 50, in hm³; HBV's percolation of 2 goes to the aquifer.
            Assert.Contains("<SERIES>\r\n11\t2000\t0.5452\r\n12\t2000\t", File.ReadAllText("RES_APORTACIONES.txt"));
            // 2 mm of percolation over 50 km² gives 0.1 hm³.
            Assert.Contains("<SERIES>\r\n11\t2000\t0.1000\r\n", File.ReadAllText("RES_INFILTRACIONES.txt"));
            // Accumulated by year: one row for both months (Temez 0.9516 + 0.8611 over 100 km²),
            // codes by basin and variable.
            string accumulated = File.ReadAllText("RES_ACUMULADOS.txt");
            Assert.Contains("0\t0\t1001\t1001\t1002\t1002\r\n0\t0\t909\t908\t909\t908\r\n", accumulated);
            // ACUMULA 2 sums by year: (0.9516 + 0.8611)·0.1 = 0.1813, on a single row dated by its
            // first month.
            Assert.Contains("<SERIES>\r\n11\t2000\t0.1813\t0.0000\t", accumulated);
            Assert.DoesNotContain("12\t2000", accumulated);
            // Only Alta has RES_PARCIALES 1 (2 - column), so it alone writes partial results.
            Assert.Contains("\"Alta\" \"Alta\" \"Alta\"", File.ReadAllText("RES_PARCIALES.txt"));

            // An Hmax of 40 lies below the initial moisture of 50, so Main stops with code 1 and
            // logs error 303 last.
            Write(folder, "MODELOS.txt", model.Replace("100 0.5 20 0.1", "40 0.5 20 0.1"));
            Assert.Equal(1, Module1.Main());
            Assert.Equal("Error 303 en la cuenca 1001 \"Alta\": Temez: humedad inicial mayor que Hmax", File.ReadAllLines("Apo_errores.sal").Last());
        }
        finally
        {
            // The previous directory is restored first so that the folder being deleted is no
            // longer the process's working directory.
            Directory.SetCurrentDirectory(current);
            Directory.Delete(folder, true);
        }
    }

    static string Series(string rows)
    {
        // The header declares two series, four titles and four table columns: month, year and one
        // column per basin.
        return "<NUMEROSERIES>\n2\n<TITULOS>\n\"Mes\" \"Anyo\" \"A\" \"B\"\n<CONFIGTABLA>\n4\n<SERIES>\n" + rows;
    }

    static string Basin(int code, string name, int model, string parameters, string states, int aquifer, string snow)
    {
        // Basin 1001 reads column 1 with 100 km², and basin 1002 reads column 2 with 50 km².
        int column = code - 1000;
        return "<CUENCA>\n<CODIGO_CUENCA>" + code + "</CODIGO_CUENCA>\n<NOMBRE_CUENCA>\"" + name + "\"</NOMBRE_CUENCA>\n<SUPERFICIE_CUENCA>" + (150 - 50 * column) + "</SUPERFICIE_CUENCA>\n"
            + "<COL_PRECIP>" + column + "</COL_PRECIP>\n<COL_EVAPO>" + column + "</COL_EVAPO>\n<COL_TEMP>" + column + "</COL_TEMP>\n<AJ_PRECIP>1</AJ_PRECIP>\n<AJ_ETP>1</AJ_ETP>\n<AJ_TEMP>1</AJ_TEMP>\n"
            + "<RES_PARCIALES>" + (2 - column) + "</RES_PARCIALES>\n<TIPO_MODELO_CUENCA>" + model + "</TIPO_MODELO_CUENCA>\n<PARAMETROS_CUENCA>" + parameters + " </PARAMETROS_CUENCA>\n"
            + "<COND_INI_VAR_ESTADO>" + states + " </COND_INI_VAR_ESTADO>\n<COD_DESAGUE_SUP>1</COD_DESAGUE_SUP>\n<COD_ACUIF_DESAGUE>" + aquifer + "</COD_ACUIF_DESAGUE>\n" + snow + "</CUENCA>\n";
    }

    static void Write(string folder, string name, string text)
    {
        // Every input is written with the same Encoding.Default, so the names with accents and
        // quotes are read back consistently.
        File.WriteAllText(Path.Combine(folder, name), text, System.Text.Encoding.Default);
    }
}
