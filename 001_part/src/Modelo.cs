/*
 * Per-basin parameter and state blocks. Valida fills them through the setters, and then Paso
 * passes pointers to their fields into each model's step, which updates the states in place.
 * Modelo and Modelo_sac pin each field to a byte offset, while the other structs are plain
 * sequential doubles.
 */
using System.Runtime.InteropServices;

// The records that the setters, validators and ValidaColumnas point at, with the sizes and field
// offsets that their code implies. Modelo holds the basin data that ValidaColumnas reads (+52, +56)
// and the rest that the model file gives; the other fields of its 304 bytes are not used.
[StructLayout(LayoutKind.Explicit, Size = 304)]
internal struct Modelo
{
    [FieldOffset(0)] internal int CODIGO_CUENCA;
    [FieldOffset(8)] internal double SUPERFICIE_CUENCA;
    /// <summary>
    /// COL_PRECIP and COL_EVAPO are 1-based columns. Dato reads column-1 and gives 0 for any column
    /// of 0 or less.
    /// </summary>
    [FieldOffset(52)] internal int COL_PRECIP;
    [FieldOffset(56)] internal int COL_EVAPO;
    [FieldOffset(60)] internal int COL_TEMP;
    [FieldOffset(64)] internal int RES_PARCIALES;
    /// <summary>
    /// Simula multiplies each period's series value by its factor. For example, AJ_PRECIP 1.1 on a
    /// value of 20 gives 22.
    /// </summary>
    [FieldOffset(72)] internal double AJ_PRECIP;
    [FieldOffset(80)] internal double AJ_ETP;
    [FieldOffset(88)] internal double AJ_TEMP;
    [FieldOffset(264)] internal int COD_DESAGUE_SUP;
    /// <summary>
    /// A code of 0 or less makes Paso zero the recharge. A positive code empties HBV's lower store.
    /// </summary>
    [FieldOffset(268)] internal int COD_ACUIF_DESAGUE;
    [FieldOffset(272)] internal int TIPO_MODELO_CUENCA;
    /// <summary>
    /// The tag is optional, so a missing one reads as 0 and no snow step runs.
    /// </summary>
    [FieldOffset(276)] internal int TIPO_MODELO_NIEVE;
}

internal struct Modelo_temez
{
    internal double H, V, hmax, C, imax, alfa;
}

internal struct Modelo_hbv
{
    internal double H, SU, SL, Pefec, Inf, beta, FC, PWP, Lmax, k0, k1, k2, kperc;
}

[StructLayout(LayoutKind.Explicit, Size = 280)]
internal struct Modelo_sac
{
    [FieldOffset(0)] internal double uztwc;
    [FieldOffset(8)] internal double uzfwc;
    [FieldOffset(16)] internal double lztwc;
    [FieldOffset(24)] internal double lzfsc;
    [FieldOffset(32)] internal double lzfpc;
    [FieldOffset(40)] internal double adimc;
    [FieldOffset(144)] internal double dt;
    [FieldOffset(152)] internal double uzfwm;
    [FieldOffset(160)] internal double uztwm;
    [FieldOffset(168)] internal double uzk;
    [FieldOffset(176)] internal double pctim;
    [FieldOffset(184)] internal double adimp;
    [FieldOffset(192)] internal double riva;
    [FieldOffset(200)] internal double zperc;
    [FieldOffset(208)] internal double rexp;
    [FieldOffset(216)] internal double lzfpm;
    [FieldOffset(224)] internal double lzfsm;
    [FieldOffset(232)] internal double lztwm;
    [FieldOffset(240)] internal double lzpk;
    [FieldOffset(248)] internal double lzsk;
    [FieldOffset(256)] internal double pfree;
    [FieldOffset(264)] internal double side;
    /// <summary>
    /// FLAND1 receives this as RSERV, the fraction of lower free capacity held back.
    /// </summary>
    [FieldOffset(272)] internal double saved;
}

internal struct Modelo_Nieve_1
{
    internal double N, Tt, DD;
}

internal struct Modelo_Nieve_2
{
    internal double H, O, An, Bp, Ocr, Tcp1, Tcp2, Tcr;
}

internal struct Modelo_gr2m
{
    internal double S, R, X1, X5;
}

internal struct Modelo_gr4j
{
    /// <summary>
    /// For example, X4 1.5 gives Hu1 a length of 2 and Hu2 a length of 3.
    /// </summary>
    internal double S, R, X1, X2, X3, X4;
}

internal struct Modelo_awbm
{
    internal double V1, V2, V3, Vacu, Cave, Bfi, Kb, A1, A2, A3;
}
