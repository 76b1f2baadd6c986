using System;

// The steps of Temez, GR4J and AWBM, in their usual published forms, and the C runtime's tanh
// that Gr2m_Temp calls.
internal partial class Module1
{
    internal static double tanh(double x)
    {
        return Math.Tanh(x);
    }

    /// <summary>
    /// Steps one period of the Temez model: soil moisture Ho with capacity Hmax, and the aquifer
    /// Vo that drains with coefficient alfa. The excess over P0 = C·(Hmax − Ho) becomes runoff, of
    /// which Imax·T/(T + Imax) infiltrates. A positive Numacu sends the infiltration Ii to an
    /// external aquifer, so Vo stays empty and gives no underground flow, as in HBV_Temp.
    /// </summary>
    internal static unsafe void Temez_Temp(double Pi, double Etp, double* Ho, double* Vo, double Hmax, double C, double Imax, double Alfa, double* Etri, double* Ii, double* Esupi, double* Esubti, double* Aporti, int Numacu)
    {
        double p0 = C * (Hmax - *Ho);
        double delta = Hmax - *Ho + Etp;
        double excess = Pi > p0 ? (Pi - p0) * (Pi - p0) / (Pi + delta - 2.0 * p0) : 0.0;
        double water = *Ho + Pi - excess;
        *Etri = Math.Min(water, Etp);
        *Ho = Math.Max(0.0, water - Etp);
        *Ii = excess > 0.0 ? Imax * excess / (excess + Imax) : 0.0;
        *Esupi = excess - *Ii;
        *Esubti = 0.0;
        if (Numacu > 0)
        {
            *Vo = 0.0;
        }
        else
        {
            double v = *Vo * Math.Exp(-Alfa) + *Ii * Math.Exp(-Alfa / 2.0);
            *Esubti = *Vo - v + *Ii;
            *Vo = v;
        }
        *Aporti = *Esupi + *Esubti;
    }

    /// <summary>
    /// Steps one period of GR4J: production store So (capacity X1), groundwater exchange X2,
    /// routing store Ro (capacity X3) and the two unit hydrographs of base X4 and 2·X4, whose
    /// pending outflows Hu1 and Hu2 carry over between periods. 90% of the effective rain goes
    /// through the first hydrograph to the routing store, 10% through the second directly out.
    /// </summary>
    internal static unsafe void Gr4j_Temp(double Pi, double Etp, double* So, double* Ro, double X1, double X2, double X3, double X4, double[] Hu1, double[] Hu2, double* Etri, double* Esupi, double* Esubti, double* Aporti)
    {
        double net = 0.0;
        double stored = 0.0;
        if (Pi >= Etp)
        {
            net = Pi - Etp;
            double t = Math.Tanh(net / X1);
            stored = X1 * (1.0 - (*So / X1) * (*So / X1)) * t / (1.0 + *So / X1 * t);
            *Etri = Etp;
        }
        else
        {
            double t = Math.Tanh((Etp - Pi) / X1);
            double evap = *So * (2.0 - *So / X1) * t / (1.0 + (1.0 - *So / X1) * t);
            *So -= evap;
            *Etri = Pi + evap;
        }
        *So += stored;
        double perc = *So * (1.0 - Math.Pow(1.0 + Math.Pow(4.0 / 9.0 * *So / X1, 4.0), -0.25));
        *So -= perc;
        double routed = perc + net - stored;
        double q9 = Propaga(Hu1, 0.9 * routed, X4, 1);
        double q1 = Propaga(Hu2, 0.1 * routed, X4, 2);
        double exchange = X2 * Math.Pow(*Ro / X3, 3.5);
        double r = Math.Max(0.0, *Ro + q9 + exchange);
        *Esubti = r * (1.0 - Math.Pow(1.0 + Math.Pow(r / X3, 4.0), -0.25));
        *Ro = r - *Esubti;
        *Esupi = Math.Max(0.0, q1 + exchange);
        *Aporti = *Esupi + *Esubti;
    }

    /// <summary>
    /// Adds an input to the pending outflows of a GR4J unit hydrograph, by the increments of its
    /// S-curve (base X4 for the first, 2·X4 for the second), and returns this period's outflow.
    /// </summary>
    internal static double Propaga(double[] Hu, double input, double X4, int hydrograph)
    {
        for (int k = 0; k < Hu.Length; k++)
        {
            Hu[k] += input * (CurvaS(k + 1, X4, hydrograph) - CurvaS(k, X4, hydrograph));
        }
        double output = Hu[0];
        Array.Copy(Hu, 1, Hu, 0, Hu.Length - 1);
        Hu[Hu.Length - 1] = 0.0;
        return output;
    }

    internal static double CurvaS(double t, double X4, int hydrograph)
    {
        if (t <= 0.0)
        {
            return 0.0;
        }
        if (t >= hydrograph * X4)
        {
            return 1.0;
        }
        if (hydrograph == 1)
        {
            return Math.Pow(t / X4, 2.5);
        }
        return t < X4 ? 0.5 * Math.Pow(t / X4, 2.5) : 1.0 - 0.5 * Math.Pow(2.0 - t / X4, 2.5);
    }

    /// <summary>
    /// Steps one period of AWBM: three surface stores over the area fractions A1, A2 and A3, with
    /// the capacities 0.01, 0.33 and 0.66 of Cave divided by their fractions, and the baseflow store
    /// Vacu that keeps Kb of its content each period. Bfi of the excess recharges Vacu and the rest
    /// runs off at once. A positive Numacu sends the recharge Ii to an external aquifer instead.
    /// </summary>
    internal static unsafe void Awbm_Temp(double Pi, double Etp, double* V1, double* V2, double* V3, double* Vacu, double Cave, double Bfi, double Kb, double A1, double A2, double A3, double* Etri, double* Ii, double* Esupi, double* Esubti, double* Aporti, int Numacu)
    {
        *Etri = 0.0;
        double excess = Almacen(V1, A1, 0.01 * Cave / A1, Pi, Etp, Etri) + Almacen(V2, A2, 0.33 * Cave / A2, Pi, Etp, Etri) + Almacen(V3, A3, 0.66 * Cave / A3, Pi, Etp, Etri);
        *Ii = Bfi * excess;
        *Esupi = excess - *Ii;
        *Esubti = 0.0;
        if (Numacu > 0)
        {
            *Vacu = 0.0;
        }
        else
        {
            *Vacu += *Ii;
            *Esubti = (1.0 - Kb) * *Vacu;
            *Vacu -= *Esubti;
        }
        *Aporti = *Esupi + *Esubti;
    }

    /// <summary>
    /// One AWBM surface store: rain in, evaporation out as far as there is water, and the excess
    /// over its capacity returned, both weighted by the store's area fraction.
    /// </summary>
    internal static unsafe double Almacen(double* V, double area, double capacity, double Pi, double Etp, double* Etri)
    {
        double water = *V + Pi;
        double evap = Math.Min(water, Etp);
        double excess = Math.Max(0.0, water - evap - capacity);
        *V = water - evap - excess;
        *Etri += area * evap;
        return area * excess;
    }
}
