using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Text.RegularExpressions;

/// <summary>
/// One sub-basin of the model file: its data, its runoff and snow model blocks, the pending
/// outflows of GR4J's unit hydrographs, and its results per variable and period (depths).
/// </summary>
internal class Cuenca
{
    internal Modelo Datos;
    internal string Nombre;
    internal double[] Parametros, Estados, ParametrosNieve, EstadosNieve;
    internal Modelo_temez Temez;
    internal Modelo_sac Sac;
    internal Modelo_hbv Hbv;
    internal Modelo_gr2m Gr2m;
    internal Modelo_gr4j Gr4j;
    internal Modelo_awbm Awbm;
    internal Modelo_Nieve_1 Nieve1;
    internal Modelo_Nieve_2 Nieve2;
    internal double[] Hu1, Hu2;
    internal double[][] Resultados;
}

/// <summary>
/// The rows of a tagged series file from FECHA_INI on: their label cells and their values.
/// </summary>
internal class Serie
{
    internal string[] Titulos;
    internal List<string[]> Etiquetas = new List<string[]>();
    internal List<double[]> Valores = new List<double[]>();
}

/// <summary>
/// One series of a result file: its name and code at each title level, and its values per period.
/// </summary>
internal class Salida
{
    internal string[] Nombres;
    internal int[] Codigos;
    internal double[] Valores;
}

internal partial class Module1
{
    // Names of the models by code, as the config file labels their unit factors.
    static readonly string[] ModelosCuenca = { "", "TEMEZ", "SAC", "HBV", "GR2M", "GR4J", "AWBM" };
    static readonly string[] ModelosNieve = { "", "Nieve1", "Nieve2" };
    static readonly char[] Blancos = { ' ', '\t', '\r', '\n' };

    // Result variables, in the order of <RESULTADOS> in Apo_etiquetas.inp.
    const int Recarga = 7, Aportacion = 8;

    /// <summary>
    /// The engine's start: EvalHid runs it with no arguments in the project folder and then reads
    /// the last line of Apo_errores.sal, the marker on success or the error otherwise.
    /// </summary>
    internal static int Main()
    {
        using (StreamWriter errores = new StreamWriter("Apo_errores.sal", false, Encoding.Default))
        {
            errores.AutoFlush = true;
            errores.WriteLine("Inicio de simulación: " + DateTime.Now);
            string error;
            try
            {
                error = Simula();
            }
            catch (Exception ex)
            {
                error = "Error: " + ex.Message;
            }
            errores.WriteLine(error ?? "****Fin de simulación****");
            return error == null ? 0 : 1;
        }
    }

    /// <summary>
    /// Reads the files that Apo_Archivos.inp names, checks every basin, runs the periods and writes
    /// the result files. Returns the error line of the first basin that fails its checks, or null.
    /// </summary>
    internal static string Simula()
    {
        string archivos = Lee("Apo_Archivos.inp");
        Func<string, string> ruta = tag => Valor(archivos, tag).Trim('"');
        string config = Lee(ruta("ARCHIVO_CONFIG"));
        string modelo = Lee(ruta("ARCHIVO_MODELOS"));
        string etiquetas = Lee("Apo_etiquetas.inp");
        Dictionary<int, string> errores = Textos(Valor(etiquetas, "ERRORES")).ToDictionary(e => e.Key, e => e.Value);
        List<KeyValuePair<int, string>> variables = Textos(Valor(etiquetas, "RESULTADOS"));

        string fechaIni = Valor(modelo, "FECHA_INI");
        int periodos = (int)Numero(modelo, "N_PERIOD");
        double unidades = Numero(config, "UNIDADES_SUPERFICIE_VOLUMEN");
        List<Cuenca> cuencas = Bloques(modelo, "CUENCA").Select(b => LeeCuenca(b, config)).ToList();
        Serie prec = LeeSerie(ruta("ARCHIVO_PRECIPITACION"), fechaIni, periodos);
        Serie etp = LeeSerie(ruta("ARCHIVO_ETP"), fechaIni, periodos);
        Serie temp = cuencas.Any(c => c.Datos.TIPO_MODELO_NIEVE != 0) ? LeeSerie(ruta("ARCHIVO_TEMPERATURA"), fechaIni, periodos) : null;
        foreach (Cuenca c in cuencas)
        {
            int codigo = Valida(c, prec.Valores[0].Length, etp.Valores[0].Length);
            if (codigo != 0)
            {
                errores.TryGetValue(codigo, out string texto);
                return "Error " + codigo + " en la cuenca " + c.Datos.CODIGO_CUENCA + " \"" + c.Nombre + "\": " + texto;
            }
            c.Resultados = variables.Select(v => new double[periodos]).ToArray();
        }

        List<Salida> puntos = Bloques(modelo, "PTO_DESAGUE").Select(b => new Salida { Nombres = new[] { Valor(b, "NOMBRE_PTO_DESAGUE").Trim('"') }, Codigos = new[] { (int)Numero(b, "COD_PTO_DESAGUE") }, Valores = new double[periodos] }).ToList();
        List<Salida> acuiferos = Bloques(modelo, "ACUIFERO").Select(b => new Salida { Nombres = new[] { Valor(b, "NOMBRE_ACUIFERO").Trim('"') }, Codigos = new[] { (int)Numero(b, "CODIGO_ACUIFERO") }, Valores = new double[periodos] }).ToList();
        for (int t = 0; t < periodos; t++)
        {
            foreach (Cuenca c in cuencas)
            {
                double[] r = Paso(c, Dato(prec, t, c.Datos.COL_PRECIP) * c.Datos.AJ_PRECIP, Dato(etp, t, c.Datos.COL_EVAPO) * c.Datos.AJ_ETP, Dato(temp, t, c.Datos.COL_TEMP) * c.Datos.AJ_TEMP);
                for (int k = 0; k < r.Length; k++)
                {
                    c.Resultados[k][t] = r[k];
                }
                double volumen = c.Datos.SUPERFICIE_CUENCA * unidades;
                puntos.Where(s => s.Codigos[0] == c.Datos.COD_DESAGUE_SUP).ToList().ForEach(s => s.Valores[t] += r[Aportacion] * volumen);
                acuiferos.Where(s => s.Codigos[0] == c.Datos.COD_ACUIF_DESAGUE).ToList().ForEach(s => s.Valores[t] += r[Recarga] * volumen);
            }
        }

        string[] niveles = { "Subcuenca", "Resultado" };
        Escribe(ruta("ARCHIVO_RES_APORTACIONES"), "Aportaciones", new[] { "Punto de desagüe" }, prec, puntos, 0);
        Escribe(ruta("ARCHIVO_RES_INFILTRACIONES"), "Infiltraciones", new[] { "Acuífero" }, prec, acuiferos, 0);
        Escribe(ruta("ARCHIVO_RES_ACUMULADOS"), "Resultados acumulados", niveles, prec, cuencas.SelectMany(c => new[] { Aportacion, Recarga }.Select(k => Resultado(c, k, variables[k], c.Datos.SUPERFICIE_CUENCA * unidades))).ToList(), (int)Numero(modelo, "ACUMULA"));
        List<Salida> parciales = cuencas.Where(c => c.Datos.RES_PARCIALES == 1).SelectMany(c => variables.Select((v, k) => Resultado(c, k, v, 1.0))).ToList();
        if (parciales.Count > 0)
        {
            Escribe(ruta("ARCHIVO_RES_PARCIALES"), "Resultados parciales", niveles, prec, parciales, 0);
        }
        return null;
    }

    internal static Cuenca LeeCuenca(string bloque, string config)
    {
        Cuenca c = new Cuenca { Nombre = Valor(bloque, "NOMBRE_CUENCA").Trim('"') };
        c.Datos.CODIGO_CUENCA = (int)Numero(bloque, "CODIGO_CUENCA");
        c.Datos.SUPERFICIE_CUENCA = Numero(bloque, "SUPERFICIE_CUENCA");
        c.Datos.COL_PRECIP = (int)Numero(bloque, "COL_PRECIP");
        c.Datos.COL_EVAPO = (int)Numero(bloque, "COL_EVAPO");
        c.Datos.COL_TEMP = (int)Numero(bloque, "COL_TEMP");
        c.Datos.AJ_PRECIP = Numero(bloque, "AJ_PRECIP");
        c.Datos.AJ_ETP = Numero(bloque, "AJ_ETP");
        c.Datos.AJ_TEMP = Numero(bloque, "AJ_TEMP");
        c.Datos.RES_PARCIALES = (int)Numero(bloque, "RES_PARCIALES");
        c.Datos.TIPO_MODELO_CUENCA = (int)Numero(bloque, "TIPO_MODELO_CUENCA");
        c.Datos.COD_DESAGUE_SUP = (int)Numero(bloque, "COD_DESAGUE_SUP");
        c.Datos.COD_ACUIF_DESAGUE = (int)Numero(bloque, "COD_ACUIF_DESAGUE");
        c.Datos.TIPO_MODELO_NIEVE = (int)Numero(bloque, "TIPO_MODELO_NIEVE", false);
        c.Parametros = Escala(Numeros(Valor(bloque, "PARAMETROS_CUENCA")), config, ModelosCuenca.ElementAtOrDefault(c.Datos.TIPO_MODELO_CUENCA));
        c.Estados = Numeros(Valor(bloque, "COND_INI_VAR_ESTADO"));
        c.ParametrosNieve = Escala(Numeros(Valor(bloque, "PARAMETROS_NIEVE", false)), config, ModelosNieve.ElementAtOrDefault(c.Datos.TIPO_MODELO_NIEVE));
        c.EstadosNieve = Numeros(Valor(bloque, "COND_INI_VAR_ESTADO_NIEVE", false));
        return c;
    }

    /// <summary>
    /// Multiplies each parameter by its unit factor, the config file's line under the model's label.
    /// </summary>
    internal static double[] Escala(double[] valores, string config, string modelo)
    {
        double[] factores = Numeros(Valor(config, modelo ?? "", false));
        return valores.Select((v, i) => i < factores.Length ? v * factores[i] : v).ToArray();
    }

    /// <summary>
    /// Stores the basin's parameters and initial states in its model blocks through the setters,
    /// and returns the first code that the validators and the column check ValidaColumnas give, or 0.
    /// A model code that does not exist, or fewer values than the model takes, give 1.
    /// </summary>
    internal static unsafe int Valida(Cuenca c, int columnasPrecip, int columnasEtp)
    {
        double[] p = c.Parametros, s = c.Estados;
        int codigo;
        try
        {
            switch (c.Datos.TIPO_MODELO_CUENCA)
            {
                case 1:
                    fixed (Modelo_temez* m = &c.Temez)
                    {
                        Temez_Parametros(m, p[0], p[1], p[2], p[3]);
                        Temez_Estados(m, s[0], s[1]);
                        codigo = Temez_Valida(m, p[0], p[1], p[2], p[3], s[0], s[1]);
                    }
                    break;
                case 2:
                    fixed (Modelo_sac* m = &c.Sac)
                    {
                        Sac_Parametros(m, p[0], p[1], p[2], p[3], p[4], p[5], p[6], p[7], p[8], p[9], p[10], p[11], p[12], p[13], p[14], p[15], p[16]);
                        Sac_Estados(m, s[0], s[1], s[2], s[3], s[4], s[5]);
                        codigo = Sac_Valida(m, p[0], p[1], p[2], p[3], p[4], p[5], p[6], p[7], p[8], p[9], p[10], p[11], p[12], p[13], p[14], p[15], p[16], s[0], s[1], s[2], s[3], s[4], s[5]);
                    }
                    break;
                case 3:
                    fixed (Modelo_hbv* m = &c.Hbv)
                    {
                        HBV_Parametros(m, p[0], p[1], p[2], p[3], p[4], p[5], p[6], p[7]);
                        HBV_Estados(m, s[0], s[1], s[2]);
                        codigo = HBV_Valida(m, p[0], p[1], p[2], p[3], p[4], p[5], p[6], p[7], s[0], s[1], s[2]);
                    }
                    break;
                case 4:
                    fixed (Modelo_gr2m* m = &c.Gr2m)
                    {
                        Gr2m_Parametros(m, p[0], p[1]);
                        Gr2m_Estados(m, s[0], s[1]);
                        codigo = Gr2m_Valida(m, p[0], p[1], s[0], s[1]);
                    }
                    break;
                case 5:
                    fixed (Modelo_gr4j* m = &c.Gr4j)
                    {
                        Gr4j_Parametros(m, p[0], p[1], p[2], p[3]);
                        Gr4j_Estados(m, s[0], s[1]);
                        codigo = Gr4j_Valida(m, p[0], p[1], p[2], p[3], s[0], s[1]);
                    }
                    c.Hu1 = new double[Math.Max(1, (int)Math.Ceiling(p[3]))];
                    c.Hu2 = new double[Math.Max(1, (int)Math.Ceiling(2.0 * p[3]))];
                    break;
                case 6:
                    fixed (Modelo_awbm* m = &c.Awbm)
                    {
                        Awbm_Parametros(m, p[0], p[1], p[2], p[3], p[4], p[5]);
                        Awbm_Estados(m, s[0], s[1], s[2], s[3]);
                        codigo = Awbm_Valida(m, p[0], p[1], p[2], p[3], p[4], p[5], s[0], s[1], s[2], s[3]);
                    }
                    break;
                default:
                    return 1;
            }
            p = c.ParametrosNieve;
            s = c.EstadosNieve;
            if (codigo == 0 && c.Datos.TIPO_MODELO_NIEVE == 1)
            {
                fixed (Modelo_Nieve_1* m = &c.Nieve1)
                {
                    Nieve1_Parametros(m, p[0], p[1]);
                    Nieve1_Estados(m, s[0]);
                    codigo = Nieve1_Valida(m, p[0], p[1], s[0]);
                }
            }
            else if (codigo == 0 && c.Datos.TIPO_MODELO_NIEVE == 2)
            {
                fixed (Modelo_Nieve_2* m = &c.Nieve2)
                {
                    Nieve2_Parametros(m, p[0], p[1], p[2], p[3], p[4], p[5]);
                    Nieve2_Estados(m, s[0], s[1]);
                    codigo = Nieve2_Valida(m, s[0], s[1], p[0], p[1], p[2], p[3], p[4], p[5]);
                }
            }
            else if (codigo == 0 && c.Datos.TIPO_MODELO_NIEVE != 0)
            {
                return 1;
            }
        }
        catch (IndexOutOfRangeException)
        {
            return 1;
        }
        if (codigo != 0)
        {
            return codigo;
        }
        fixed (Modelo* m = &c.Datos)
        {
            return ValidaColumnas(m, 1, columnasPrecip, 1, columnasEtp);
        }
    }

    /// <summary>
    /// Steps one period of a basin: its snow model first, whose liquid water feeds the runoff
    /// model, then the runoff model. Returns the period's values in the order of the result
    /// variables: P, ETP, T, liquid water, ETR, surface and underground flow, recharge to the
    /// basin's aquifer (none without one) and the inflow to its outflow point.
    /// </summary>
    internal static unsafe double[] Paso(Cuenca c, double p, double e, double temp)
    {
        double liquid = p, etr = 0.0, surface = 0.0, underground = 0.0, recharge = 0.0, total = 0.0, percolation = 0.0;
        int aquifer = c.Datos.COD_ACUIF_DESAGUE;
        if (c.Datos.TIPO_MODELO_NIEVE == 1)
        {
            fixed (Modelo_Nieve_1* m = &c.Nieve1)
            {
                Nieve1_Temp(p, temp, &liquid, &m->N, m->Tt, m->DD);
            }
        }
        else if (c.Datos.TIPO_MODELO_NIEVE == 2)
        {
            fixed (Modelo_Nieve_2* m = &c.Nieve2)
            {
                Nieve2_Temp(p, temp, &liquid, &m->H, &m->O, m->An, m->Bp, m->Ocr, m->Tcp1, m->Tcp2, m->Tcr);
            }
        }
        switch (c.Datos.TIPO_MODELO_CUENCA)
        {
            case 1:
                fixed (Modelo_temez* m = &c.Temez)
                {
                    Temez_Temp(liquid, e, &m->H, &m->V, m->hmax, m->C, m->imax, m->alfa, &etr, &recharge, &surface, &underground, &total, aquifer);
                }
                break;
            case 2:
                fixed (Modelo_sac* m = &c.Sac)
                {
                    FLAND1(liquid, e, m->dt, &m->uztwc, &m->uzfwc, &m->lztwc, &m->lzfsc, &m->lzfpc, &m->adimc, m->uztwm, m->uzfwm, m->uzk, m->pctim, m->adimp, m->riva, m->zperc, m->rexp, m->lztwm, m->lzfsm, m->lzfpm, m->lzsk, m->lzpk, m->pfree, m->side, m->saved, &surface, &underground, &etr, &percolation, &recharge);
                }
                total = surface + underground;
                break;
            case 3:
                fixed (Modelo_hbv* m = &c.Hbv)
                {
                    HBV_Temp(liquid, e, &m->H, &m->SU, &m->SL, &m->Pefec, m->beta, m->FC, m->PWP, m->Lmax, m->k0, m->k1, m->k2, m->kperc, &etr, &recharge, &surface, &underground, &total, aquifer);
                }
                break;
            case 4:
                fixed (Modelo_gr2m* m = &c.Gr2m)
                {
                    // ETR is the store after rain less the store after evaporation, by Gr2m_Temp's formulas.
                    double rainTanh = tanh(liquid / m->X1), evapTanh = tanh(e / m->X1);
                    double afterRain = (rainTanh * m->X1 + m->S) / (m->S * rainTanh / m->X1 + 1.0);
                    etr = afterRain - (1.0 - evapTanh) * afterRain / ((1.0 - afterRain / m->X1) * evapTanh + 1.0);
                    Gr2m_Temp(liquid, e, &m->S, &m->R, m->X1, m->X5, &total);
                }
                surface = total;
                break;
            case 5:
                fixed (Modelo_gr4j* m = &c.Gr4j)
                {
                    Gr4j_Temp(liquid, e, &m->S, &m->R, m->X1, m->X2, m->X3, m->X4, c.Hu1, c.Hu2, &etr, &surface, &underground, &total);
                }
                break;
            case 6:
                fixed (Modelo_awbm* m = &c.Awbm)
                {
                    Awbm_Temp(liquid, e, &m->V1, &m->V2, &m->V3, &m->Vacu, m->Cave, m->Bfi, m->Kb, m->A1, m->A2, m->A3, &etr, &recharge, &surface, &underground, &total, aquifer);
                }
                break;
        }
        if (aquifer <= 0)
        {
            recharge = 0.0;
        }
        return new[] { p, e, temp, liquid, etr, surface, underground, recharge, total };
    }

    internal static double Dato(Serie serie, int t, int columna)
    {
        return serie == null || columna <= 0 ? 0.0 : serie.Valores[t][columna - 1];
    }

    internal static Salida Resultado(Cuenca c, int k, KeyValuePair<int, string> variable, double factor)
    {
        return new Salida { Nombres = new[] { c.Nombre, variable.Value }, Codigos = new[] { c.Datos.CODIGO_CUENCA, variable.Key }, Valores = c.Resultados[k].Select(v => v * factor).ToArray() };
    }

    /// <summary>
    /// Reads a tagged series file (spaces or tabs between cells) from the row whose label cells,
    /// joined by a space, equal FECHA_INI, and takes as many rows as there are periods.
    /// </summary>
    internal static Serie LeeSerie(string ruta, string fechaIni, int periodos)
    {
        string texto = Lee(ruta);
        int etiquetas = (int)(Numero(texto, "CONFIGTABLA") - Numero(texto, "NUMEROSERIES"));
        Serie serie = new Serie { Titulos = Regex.Matches(Valor(texto, "TITULOS"), "\"([^\"]*)\"").Cast<Match>().Take(etiquetas).Select(m => m.Groups[1].Value).ToArray() };
        foreach (string linea in Valor(texto, "SERIES").Split('\r', '\n'))
        {
            string[] celdas = linea.Split(Blancos, StringSplitOptions.RemoveEmptyEntries);
            string[] fecha = celdas.Take(etiquetas).ToArray();
            if (celdas.Length > 0 && serie.Valores.Count < periodos && (serie.Valores.Count > 0 || string.Join(" ", fecha) == fechaIni))
            {
                serie.Etiquetas.Add(fecha);
                serie.Valores.Add(Numeros(string.Join(" ", celdas.Skip(etiquetas))));
            }
        }
        if (serie.Valores.Count < periodos)
        {
            throw new InvalidDataException(ruta + ": no hay " + periodos + " periodos desde " + fechaIni);
        }
        return serie;
    }

    /// <summary>
    /// Writes a result file in the tagged series format, CRLF, with the label columns of the input
    /// series, one title and code line per level, and the rows of the periods. With acumula > 0
    /// the consecutive periods that share that label column are summed into one row.
    /// </summary>
    internal static void Escribe(string ruta, string contenido, string[] niveles, Serie fechas, List<Salida> series, int acumula)
    {
        List<string[]> filas = fechas.Etiquetas;
        List<int> inicios = Enumerable.Range(0, filas.Count).Where(t => t == 0 || acumula <= 0 || filas[t][acumula - 1] != filas[t - 1][acumula - 1]).ToList();
        inicios.Add(filas.Count);
        StringBuilder texto = new StringBuilder();
        texto.Append("<CONTENIDO>\r\n\"" + contenido + "\"\r\n</CONTENIDO>\r\n");
        texto.Append("<NUMEROSERIES>\r\n" + series.Count + "\r\n</NUMEROSERIES>\r\n");
        texto.Append("<CONFIGTITULOS>\r\n" + niveles.Length + "\r\n" + string.Concat(niveles.Select(n => "\"" + n + "\"\r\n")) + "</CONFIGTITULOS>\r\n");
        texto.Append("<CONFIGTABLA>\r\n" + (fechas.Titulos.Length + series.Count) + "\r\n</CONFIGTABLA>\r\n<TITULOS>\r\n");
        for (int i = 0; i < niveles.Length; i++)
        {
            texto.Append(string.Join(" ", fechas.Titulos.Concat(series.Select(s => s.Nombres[i])).Select(n => "\"" + n + "\"")) + "\r\n");
        }
        texto.Append("</TITULOS>\r\n<CODELEMENTOS>\r\n");
        for (int i = 0; i < niveles.Length; i++)
        {
            texto.Append(string.Join("\t", fechas.Titulos.Select(n => "0").Concat(series.Select(s => s.Codigos[i].ToString()))) + "\r\n");
        }
        texto.Append("</CODELEMENTOS>\r\n<SERIES>\r\n");
        for (int g = 0; g + 1 < inicios.Count; g++)
        {
            IEnumerable<string> valores = series.Select(s => s.Valores.Skip(inicios[g]).Take(inicios[g + 1] - inicios[g]).Sum().ToString("F4", CultureInfo.InvariantCulture));
            texto.Append(string.Join("\t", filas[inicios[g]].Concat(valores)) + "\r\n");
        }
        texto.Append("</SERIES>\r\n");
        File.WriteAllText(ruta, texto.ToString(), Encoding.Default);
    }

    internal static string Lee(string ruta)
    {
        return File.ReadAllText(ruta, Encoding.Default);
    }

    /// <summary>
    /// The text after &lt;tag&gt; up to the next tag, trimmed. It reads the model file's
    /// &lt;TAG&gt;value&lt;/TAG&gt; lines, Apo_Archivos.inp's &lt;\TAG&gt; closings and the config
    /// file, which has no closing tags, alike.
    /// </summary>
    internal static string Valor(string texto, string tag, bool obligatorio = true)
    {
        Match m = Regex.Match(texto, "<" + tag + ">([^<]*)");
        if (!m.Success && obligatorio)
        {
            throw new InvalidDataException("falta la etiqueta <" + tag + ">");
        }
        return m.Success ? m.Groups[1].Value.Trim() : null;
    }

    internal static IEnumerable<string> Bloques(string texto, string tag)
    {
        return Regex.Matches(texto, "<" + tag + ">(.*?)</" + tag + ">", RegexOptions.Singleline).Cast<Match>().Select(m => m.Groups[1].Value);
    }

    internal static double[] Numeros(string valor)
    {
        return (valor ?? "").Split(Blancos, StringSplitOptions.RemoveEmptyEntries).Select(v => double.Parse(v, CultureInfo.InvariantCulture)).ToArray();
    }

    internal static double Numero(string texto, string tag, bool obligatorio = true)
    {
        return Numeros(Valor(texto, tag, obligatorio)).FirstOrDefault();
    }

    /// <summary>
    /// The lines «code "text"» of a block of Apo_etiquetas.inp.
    /// </summary>
    internal static List<KeyValuePair<int, string>> Textos(string bloque)
    {
        return Regex.Matches(bloque, "(\\d+)\\s+\"([^\"]*)\"").Cast<Match>().Select(m => new KeyValuePair<int, string>(int.Parse(m.Groups[1].Value), m.Groups[2].Value)).ToList();
    }
}
