// The model steps of Sacramento (FLAND1), HBV, the two snow models and GR2M, the parameter and
// state setters and validators of every model, and the column check. Module1.cs, out of the
// build, holds the C runtime start-up and the C++ library code.
internal partial class Module1
{
    /// <summary>
    /// Runs one Sacramento soil-moisture step on the six stores passed by pointer. Evaporative
    /// demand is taken in turn from the upper tension, upper free and lower tension stores. Rain
    /// beyond the upper tension capacity is then routed in equal increments through baseflow,
    /// percolation, interflow and surface runoff. Riparian loss RIVA is taken last. Paso maps SURF,
    /// GRND and TET to its surface, underground and ETR values, and maps Fout, the baseflow that
    /// does not reach the channel, to recharge.
    /// </summary>
    internal static unsafe void FLAND1(double PXV, double EDMND, double DT, double* UZTWC, double* UZFWC, double* LZTWC, double* LZFSC, double* LZFPC, double* ADIMC, double UZTWM, double UZFWM, double UZK, double PCTIM, double ADIMP, double RIVA, double ZPERC, double REXP, double LZTWM, double LZFSM, double LZFPM, double LZSK, double LZPK, double PFREE, double SIDE, double RSERV, double* SURF, double* GRND, double* TET, double* Inf, double* Fout)
    {
        double perc = 0.0;
        // Only this share of the area has soil stores; for example, PCTIM 0.1 and ADIMP 0.2 give
        // 0.7.
        double parea = 1.0 - PCTIM - ADIMP;

        // Upper tension evaporation is proportional to the store's fill; for example, UZTWC 20 of
        // UZTWM 50 with demand 5 gives e1 = 2.
        double e1 = *UZTWC / UZTWM * EDMND;
        if (e1 > *UZTWC)
        {
            e1 = *UZTWC;
        }
        double red = EDMND - e1;
        *UZTWC = *UZTWC - e1;
        double e2;
        // Demand still unmet after e1 is taken from upper free water; if that store cannot cover
        // it, the store empties and the rest stays in red for the lower zone.
        if (red > *UZFWC)
        {
            e2 = *UZFWC;
            *UZFWC = 0.0;
            red = red - e2;
        }
        else
        {
            e2 = red;
            red = 0.0;
            *UZFWC = *UZFWC - e2;
        }
        // When tension water is relatively drier than free water, both are reset to the same fill
        // ratio; for example, 10/50 and 20/40 become 1/3 each, giving 16.67 and 13.33.
        if (*UZTWC / UZTWM < *UZFWC / UZFWM)
        {
            double upperRatio = (*UZTWC + *UZFWC) / (UZTWM + UZFWM);
            *UZTWC = upperRatio * UZTWM;
            *UZFWC = upperRatio * UZFWM;
        }
        // Tiny residues are zeroed so that later ratios do not carry rounding dust.
        if (*UZTWC < 1E-05)
        {
            *UZTWC = 0.0;
        }
        if (*UZFWC < 1E-05)
        {
            *UZFWC = 0.0;
        }

        double tensionMax = UZTWM + LZTWM;
        // The remaining demand is scaled by the lower tension content over the combined tension
        // capacity.
        double e3 = *LZTWC / tensionMax * red;
        if (e3 > *LZTWC)
        {
            e3 = *LZTWC;
        }
        double lztwcLeft = *LZTWC - e3;
        *LZTWC = lztwcLeft;
        double ratioTension = lztwcLeft / LZTWM;
        double freeMax = LZFSM + LZFPM;
        // A share RSERV of the free lower capacity is held back and is never counted as available
        // for transfer to tension water.
        double saved = freeMax * RSERV;
        double lowerMax = LZTWM + LZFPM + LZFSM;
        // If lower tension water is relatively drier than the lower zone as a whole, the
        // difference is moved into it from supplementary free water first and then from primary
        // free water.
        double ratioLower = (*LZFPC + lztwcLeft + *LZFSC - saved) / (lowerMax - saved);
        if (ratioTension < ratioLower)
        {
            double transfer = (ratioLower - ratioTension) * LZTWM;
            *LZTWC = lztwcLeft + transfer;
            double lzfscLeft = *LZFSC - transfer;
            *LZFSC = lzfscLeft;
            if (lzfscLeft < 0.0)
            {
                *LZFPC = *LZFPC + lzfscLeft;
                *LZFSC = 0.0;
                if (*LZFPC < 0.0)
                {
                    *LZTWC = *LZFPC + *LZTWC;
                    *LZFPC = 0.0;
                }
            }
        }
        if (*LZTWC < 1E-05)
        {
            *LZTWC = 0.0;
        }

        // The additional impervious area evaporates e1 plus a share of the other demand. Its store
        // ADIMC loses e5, clipped at zero, and e5 is then weighted by ADIMP.
        double e5 = (*ADIMC - e1 - *UZTWC) / tensionMax * (e2 + red) + e1;
        double adimcLeft = *ADIMC - e5;
        *ADIMC = adimcLeft;
        if (adimcLeft < 0.0)
        {
            e5 = adimcLeft + e5;
            *ADIMC = 0.0;
        }
        e5 = e5 * ADIMP;

        // The PCTIM share of rain runs off at once. The rest fills upper tension water, and twx is
        // the overflow beyond UZTWM that the increments route.
        double impervious = PXV * PCTIM;
        PXV = PXV - impervious;
        double uztwcNew = *UZTWC + PXV;
        double twx = uztwcNew - UZTWM;
        if (twx < 0.0)
        {
            *UZTWC = uztwcNew;
            twx = 0.0;
        }
        else
        {
            *UZTWC = UZTWM;
        }
        *ADIMC = *ADIMC + PXV - twx;

        double baseflow = 0.0;
        double surface = 0.0;
        double interflow = 0.0;
        double direct = 0.0;
        // The increment count is one plus a fifth of free water plus excess, truncated; for
        // example, UZFWC 8 and twx 12 give 5 increments of 2.4 each.
        int increments = (int)((*UZFWC + twx) * 0.2 + 1.0);
        double incrementCount = increments;
        double dinc = 1.0 / incrementCount * DT;
        double pinc = twx / incrementCount;
        // Per-increment drainage rates compound to the per-DT rates: 1-(1-K)^dinc applied n times
        // removes the same fraction that K removes once.
        double duz = 1.0 - System.Math.Pow(1.0 - UZK, dinc);
        double dlzp = 1.0 - System.Math.Pow(1.0 - LZPK, dinc);
        double dlzs = 1.0 - System.Math.Pow(1.0 - LZSK, dinc);
        for (int step = 0; step < increments; step++)
        {
            double adsur = 0.0;
            // The part of the additional impervious store above upper tension water, relative to
            // LZTWM, sets its direct runoff as the square of that ratio times the increment.
            double ratio = (*ADIMC - *UZTWC) / LZTWM;
            if (ratio < 0.0)
            {
                ratio = 0.0;
            }
            double addro = ratio * ratio * pinc;

            // Primary and supplementary free water drain into baseflow; each drain is limited to
            // what the store holds.
            double flow = *LZFPC * dlzp;
            double lzfpcLeft = *LZFPC - flow;
            *LZFPC = lzfpcLeft;
            if (lzfpcLeft < 0.0)
            {
                flow = lzfpcLeft + flow;
                *LZFPC = 0.0;
            }
            baseflow = flow + baseflow;
            flow = dlzs * *LZFSC;
            double lzfscLeft = *LZFSC - flow;
            *LZFSC = lzfscLeft;
            if (lzfscLeft < 0.0)
            {
                flow = lzfscLeft + flow;
                *LZFSC = 0.0;
            }
            baseflow = flow + baseflow;

            double uzfwcNew = *UZFWC + pinc;
            // Free water at or below 0.001 after adding the increment is just stored. This skips
            // percolation, interflow and surface runoff for the increment.
            if (uzfwcNew <= 0.001)
            {
                *UZFWC = uzfwcNew;
            }
            else
            {
                // Percolation demand is the drainage-rate base scaled by upper free fill, times 1
                // + ZPERC·deficit^REXP. An empty lower zone multiplies the base by 1+ZPERC and a
                // full one by 1. The demand is capped at UZFWC.
                perc = (System.Math.Pow(1.0 - (*LZFPC + *LZTWC + *LZFSC) / lowerMax, REXP) * ZPERC + 1.0) * ((dlzs * LZFSM + dlzp * LZFPM) * (*UZFWC / UZFWM));
                if (perc > *UZFWC)
                {
                    perc = *UZFWC;
                }
                *UZFWC = *UZFWC - perc;
                // Percolation that would overfill the whole lower zone goes back to upper free
                // water.
                double excess = *LZFPC + *LZTWC + *LZFSC + perc - LZTWM - LZFPM - LZFSM;
                if (excess > 0.0)
                {
                    perc = perc - excess;
                    *UZFWC = *UZFWC + excess;
                }
                double interflowStep = *UZFWC * duz;
                interflow = interflow + interflowStep;
                *UZFWC = *UZFWC - interflowStep;

                // The (1-PFREE) share goes to lower tension water. Overflow beyond LZTWM joins the
                // PFREE share headed for the free stores.
                double percTension = (1.0 - PFREE) * perc;
                double percFree = 0.0;
                double lztwcNew = percTension + *LZTWC;
                if (lztwcNew <= LZTWM)
                {
                    *LZTWC = lztwcNew;
                }
                else
                {
                    percFree = lztwcNew - LZTWM;
                    *LZTWC = LZTWM;
                }
                percFree = perc * PFREE + percFree;
                if (percFree > 0.0)
                {
                    // The share to primary storage follows the two relative deficits. For example,
                    // LZFPM 100 and LZFSM 50 with primary half full and supplementary full give
                    // 1.33, capped to 1.
                    double primaryDeficit = 1.0 - *LZFPC / LZFPM;
                    double fractionPrimary = LZFPM / freeMax * 2.0 * primaryDeficit / (1.0 - *LZFSC / LZFSM + primaryDeficit);
                    if (fractionPrimary > 1.0)
                    {
                        fractionPrimary = 1.0;
                    }
                    double percSupplementary = percFree - fractionPrimary * percFree;
                    double lzfscNew = percSupplementary + *LZFSC;
                    *LZFSC = lzfscNew;
                    // Supplementary overflow is sent on to primary storage, and primary overflow
                    // at 672 goes to lower tension water.
                    if (lzfscNew > LZFSM)
                    {
                        percSupplementary = percSupplementary - lzfscNew + LZFSM;
                        *LZFSC = LZFSM;
                    }
                    double lzfpcNew = percFree - percSupplementary + *LZFPC;
                    *LZFPC = lzfpcNew;
                    if (lzfpcNew > LZFPM)
                    {
                        *LZTWC = lzfpcNew - LZFPM + *LZTWC;
                        *LZFPC = LZFPM;
                    }
                }
                // The increment is added to free water only after percolation and interflow. Its
                // overflow beyond UZFWM is surface runoff on the pervious area, and adsur is the
                // part on the additional impervious area not already counted in addro.
                if (pinc > 0.0)
                {
                    uzfwcNew = *UZFWC + pinc;
                    if (uzfwcNew < UZFWM)
                    {
                        *UZFWC = uzfwcNew;
                    }
                    else
                    {
                        double runoff = uzfwcNew - UZFWM;
                        *UZFWC = UZFWM;
                        adsur = (1.0 - addro / pinc) * runoff;
                        surface = runoff * parea + surface + adsur * ADIMP;
                    }
                }
            }

            // The additional impervious store gains the increment less its runoffs. Anything above
            // the combined tension capacity spills into direct runoff.
            double adimcNew = *ADIMC + pinc - addro - adsur;
            *ADIMC = adimcNew;
            if (adimcNew > tensionMax)
            {
                addro = adimcNew + addro - tensionMax;
                *ADIMC = tensionMax;
            }
            direct = addro * ADIMP + direct;
            if (*ADIMC < 1E-05)
            {
                *ADIMC = 0.0;
            }
        }

        double evapUsed = e2 + e1 + e3;
        interflow = interflow * parea;
        double baseflowArea = baseflow * parea;
        // Pervious baseflow is split so that 1/(1+SIDE) reaches the channel; for example, SIDE
        // 0.25 sends 80% to the channel and 20% to Fout.
        double channelBaseflow = 1.0 / (SIDE + 1.0) * baseflowArea;
        double lostBaseflow = baseflowArea - channelBaseflow;
        double total = direct + impervious + surface + interflow + channelBaseflow;
        // Groundwater flow is channel baseflow plus interflow, and surface flow is every other
        // component of the total.
        double ground = channelBaseflow + interflow;
        *GRND = ground;
        *SURF = total - ground;
        // Riparian evaporation is the unmet demand times RIVA, limited to the total flow. It is
        // taken from groundwater flow first, then from surface flow, each floored at zero.
        double e4 = (EDMND - evapUsed) * RIVA;
        total = total - e4;
        if (total < 0.0)
        {
            e4 = e4 + total;
        }
        double groundLeft = *GRND - e4;
        *GRND = groundLeft;
        if (groundLeft < 0.0)
        {
            *SURF = groundLeft + *SURF;
            *GRND = 0.0;
            if (*SURF < 0.0)
            {
                *SURF = 0.0;
            }
        }
        *TET = evapUsed * parea + e5 + e4;
        // The additional impervious store is kept at least as full as upper tension water.
        if (*ADIMC < *UZTWC)
        {
            *ADIMC = *UZTWC;
        }
        *Inf = perc;
        *Fout = lostBaseflow;
    }

    /// <summary>
    /// Runs one HBV step over a soil store Ho, an upper store SUo and a lower store SLo. Effective
    /// rain is (Ho/FC)^Beta of the rain, clipped to [0, Pi]; for example, Ho at half of FC with
    /// Beta 2 lets 25% through. Soil above FC becomes surface flow. With an aquifer (Numacu &gt;
    /// 0), percolation leaves as recharge and the lower store stays empty.
    /// </summary>
    internal static unsafe void HBV_Temp(double Pi, double Etp, double* Ho, double* SUo, double* SLo, double* Pefec, double Beta, double FC, double Pwp, double Lmax, double K0, double K1, double K2, double Kperc, double* Etri, double* Ii, double* Esupi, double* Esubti, double* Aporti, int Numacu)
    {
        double soilExcess = 0.0;
        double effective = System.Math.Pow(*Ho / FC, Beta) * Pi;
        *Pefec = effective;
        if (effective > Pi)
        {
            *Pefec = Pi;
        }
        if (*Pefec < 0.0)
        {
            *Pefec = 0.0;
        }
        // Actual evaporation falls linearly below the wilting point Pwp and equals Etp above it.
        if (*Ho < Pwp)
        {
            *Etri = *Ho / Pwp * Etp;
        }
        else
        {
            *Etri = Etp;
        }
        // A negative soil balance is taken back from evaporation; if evaporation then turns
        // negative, effective rain absorbs the rest.
        double soil = Pi - *Pefec + *Ho - *Etri;
        *Ho = soil;
        if (soil < 0.0)
        {
            *Etri = *Etri + soil;
            *Ho = 0.0;
        }
        if (*Etri < 0.0)
        {
            *Pefec = *Pefec + *Etri;
            *Etri = 0.0;
        }
        if (*Ho > FC)
        {
            soilExcess = *Ho - FC;
            *Ho = FC;
        }
        double quickFlow;
        // Quick flow, interflow and percolation are all computed from the upper store before this
        // period's effective rain is added.
        if (*SUo > Lmax)
        {
            quickFlow = (*SUo - Lmax) * K0;
        }
        else
        {
            quickFlow = 0.0;
        }
        double interflow = *SUo * K1;
        double percolation = *SUo * Kperc;
        *Ii = percolation;
        double upper = *Pefec + *SUo - quickFlow - interflow - percolation;
        *SUo = upper;
        // If outflows exceed the store, the shortfall reduces quick flow, then interflow, then
        // percolation, in that order.
        if (upper < 0.0)
        {
            quickFlow = upper + quickFlow;
            *SUo = 0.0;
        }
        if (quickFlow < 0.0)
        {
            interflow = interflow + quickFlow;
            quickFlow = 0.0;
        }
        if (interflow < 0.0)
        {
            *Ii = *Ii + interflow;
            interflow = 0.0;
        }
        double baseflow;
        if (Numacu > 0)
        {
            baseflow = 0.0;
            *SLo = 0.0;
        }
        else
        {
            // Without an aquifer, percolation feeds the lower store, which drains at K2 limited to
            // its content.
            baseflow = K2 * *SLo;
            double lower = *Ii + *SLo - baseflow;
            *SLo = lower;
            if (lower < 0.0)
            {
                baseflow = lower + baseflow;
                *SLo = 0.0;
            }
        }
        *Esupi = soilExcess + quickFlow + interflow;
        *Esubti = baseflow;
        *Aporti = *Esupi + baseflow;
    }

    /// <summary>
    /// Runs a degree-day snow step. At or below Tt, all precipitation joins the pack and no liquid
    /// leaves. Above Tt, melt of (Ti-Tt)·DD is capped at the pack; for example, Tt 0, DD 3, Ti 4
    /// and N 10 melt 10, and liquid is 10 plus the rain.
    /// </summary>
    internal static unsafe void Nieve1_Temp(double Pi, double Ti, double* Pliqt, double* No, double Tt, double DD)
    {
        *Pliqt = 0.0;
        if (Ti <= Tt)
        {
            *No = *No + Pi;
            return;
        }
        double melt = (Ti - Tt) * DD;
        if (melt > *No)
        {
            melt = *No;
        }
        *No -= melt;
        *Pliqt = melt + Pi;
    }

    /// <summary>
    /// Runs a snow step on a pack Ho carrying a liquid fraction Tectao. The rain share grows
    /// linearly from 0 at Tcp1 to 1 at Tcp2; for example, Tcp1 -1, Tcp2 3 and Ti 1 give half rain.
    /// </summary>
    internal static unsafe void Nieve2_Temp(double Pi, double Ti, double* Pliqt, double* Ho, double* Tectao, double An, double Bp, double Tecta_cr, double Tcp1, double Tcp2, double Tcr)
    {
        *Pliqt = 0.0;
        double liquidHeld = *Tectao * *Ho;
        double rainFraction;
        if (Ti < Tcp1)
        {
            rainFraction = 0.0;
        }
        else if (Ti > Tcp2)
        {
            rainFraction = 1.0;
        }
        else
        {
            rainFraction = (Ti - Tcp1) / (Tcp2 - Tcp1);
        }
        double rain = rainFraction * Pi;
        double snow = (1.0 - rainFraction) * Pi;
        double melt;
        double pack;
        // Above Tcr, melt grows with rain through Bp and is capped so that the pack does not go
        // negative. Below Tcr, melt is negative, meaning refreeze, and can freeze no more than the
        // liquid held.
        if (Ti > Tcr)
        {
            melt = (rain * Bp + 1.0) * An * (Ti - Tcr);
            pack = snow - melt + *Ho;
            if (pack < 0.0)
            {
                melt -= pack;
                pack = 0.0;
            }
        }
        else
        {
            melt = (Ti - Tcr) * An;
            double refreezeLimit = -liquidHeld;
            if (melt < refreezeLimit)
            {
                melt = refreezeLimit;
            }
            pack = snow - melt + *Ho;
        }
        // This intermediate liquid ratio, the held water over the new pack, is what the release
        // threshold is tested against.
        if (pack > 1E-05)
        {
            *Tectao = liquidHeld / pack;
        }
        else
        {
            *Tectao = 0.0;
        }
        // An empty pack releases rain and held water. Otherwise only the ratio above Tecta_cr
        // times the held water is released, capped at what is available.
        if (pack == 0.0)
        {
            *Pliqt = rain + liquidHeld;
        }
        else if (*Tectao < Tecta_cr)
        {
            *Pliqt = 0.0;
        }
        else
        {
            *Pliqt = (*Tectao - Tecta_cr) * liquidHeld;
        }
        double available = rain + liquidHeld + melt;
        if (*Pliqt > available)
        {
            *Pliqt = available;
        }
        double liquidLeft = melt + rain - *Pliqt + liquidHeld;
        if (liquidLeft < 0.0)
        {
            liquidLeft = 0.0;
        }
        *Ho = pack;
        // Packs of 0.01 or less carry no liquid fraction into the next period.
        if (pack > 0.01)
        {
            *Tectao = liquidLeft / pack;
            return;
        }
        *Tectao = 0.0;
    }

    /// <summary>
    /// Runs one GR2M step. The production store So is updated by the tanh formulas for rain and
    /// evaporation, then percolates through a cube-root law. The routing store receives the water
    /// leaving production, scaled by X5. Paso recomputes ETR with these same rain and evaporation
    /// formulas, so a change here must be mirrored there.
    /// </summary>
    internal static unsafe void Gr2m_Temp(double Pi, double Etp, double* So, double* Ro, double X1, double X5, double* Aporti)
    {
        uint exponent = 2u;
        double storageAfterRain = 0.0;
        double routingSquared = 0.0;
        double flow = 0.0;
        double routing = 0.0;
        double storageAfterEvap = 0.0;
        double storageAfterPerc = 0.0;
        double rainTanh = tanh(Pi / X1);
        storageAfterRain = (rainTanh * X1 + *So) / (*So * rainTanh / X1 + 1.0);
        double evapTanh = tanh(Etp / X1);
        storageAfterEvap = (1.0 - evapTanh) * storageAfterRain / ((1.0 - storageAfterRain / X1) * evapTanh + 1.0);
        storageAfterPerc = storageAfterEvap / System.Math.Pow(System.Math.Pow(storageAfterEvap / X1, 3.0) + 1.0, 1.0 / 3.0);
        routing = (*So + Pi - storageAfterRain + (storageAfterEvap - storageAfterPerc) + *Ro) * X5;
        double factor = routing;
        double power = 1.0;
        // Square-and-multiply with exponent 2: the first bit is zero, so factor is squared once,
        // and the second bit multiplies it in, leaving routing².
        while (true)
        {
            if ((exponent & 1u) != 0u)
            {
                power = power * factor;
            }
            exponent >>= 1;
            if (exponent == 0u)
            {
                break;
            }
            factor *= factor;
        }
        routingSquared = power;
        // Flow is R²/(R+60); for example, routing 40 gives 1600/100 = 16, leaving 24 in the store.
        flow = routingSquared / (routing + 60.0);
        *Aporti = flow;
        *So = storageAfterPerc;
        *Ro = routing - flow;
    }

    /// <summary>
    /// Returns 410 when the rain column exceeds the columns read and 411 for the ETP column. Valida
    /// passes 1 as both start columns, so each test reduces to column ≤ total; zero or negative
    /// columns pass, and Dato reads those as 0.
    /// </summary>
    internal static unsafe int ValidaColumnas(Modelo* self, int col_ini_p, int col_total_p, int col_ini_etp, int col_total_etp)
    {
        int rainColumns = self->COL_PRECIP;
        if (rainColumns <= col_total_p && rainColumns <= col_total_p - col_ini_p + 1)
        {
            int etpColumns = self->COL_EVAPO;
            if (etpColumns <= col_total_etp && etpColumns <= col_total_etp - col_ini_etp + 1)
            {
                return 0;
            }
            return 411;
        }
        return 410;
    }

    /// <summary>
    /// The argument order matches the parameter line order that Valida passes from p[0] to p[3].
    /// </summary>
    internal static unsafe void Temez_Parametros(Modelo_temez* self, double hmax, double par_c, double imax, double alfa)
    {
        self->hmax = hmax;
        self->C = par_c;
        self->imax = imax;
        self->alfa = alfa;
    }

    internal static unsafe void Temez_Estados(Modelo_temez* self, double Hum, double volum)
    {
        self->H = Hum;
        self->V = volum;
    }

    /// <summary>
    /// Codes follow the order of the checks, so a negative parameter gives 301 even when Hum also
    /// exceeds hmax.
    /// </summary>
    internal static unsafe int Temez_Valida(Modelo_temez* self, double hmax, double par_c, double imax, double alfa, double Hum, double volum)
    {
        if (hmax < 0.0 || par_c < 0.0 || imax < 0.0 || alfa < 0.0)
        {
            return 301;
        }
        if (Hum < 0.0 || volum < 0.0)
        {
            return 302;
        }
        if (Hum > hmax)
        {
            return 303;
        }
        if (par_c > 1.0)
        {
            return 304;
        }
        if (alfa > 1.0)
        {
            return 305;
        }
        return 0;
    }

    internal static unsafe void HBV_Parametros(Modelo_hbv* self, double beta, double fc, double pwp, double lmax, double k0, double k1, double k2, double kperc)
    {
        self->beta = beta;
        self->FC = fc;
        self->PWP = pwp;
        self->Lmax = lmax;
        self->k0 = k0;
        self->k1 = k1;
        self->k2 = k2;
        self->kperc = kperc;
    }

    /// <summary>
    /// Also clears Pefec and Inf whenever states are set.
    /// </summary>
    internal static unsafe void HBV_Estados(Modelo_hbv* self, double Hum, double SUum, double SLum)
    {
        self->H = Hum;
        self->SU = SUum;
        self->SL = SLum;
        self->Pefec = 0.0;
        self->Inf = 0.0;
    }

    /// <summary>
    /// Gives 321 for any negative parameter, 322 for a negative state, and 323 for any rate above
    /// 1.
    /// </summary>
    internal static unsafe int HBV_Valida(Modelo_hbv* self, double beta, double fc, double pwp, double lmax, double k0, double k1, double k2, double kperc, double Hum, double SUum, double SLum)
    {
        if (beta < 0.0 || fc < 0.0 || pwp < 0.0 || lmax < 0.0 || k0 < 0.0 || k1 < 0.0 || k2 < 0.0 || kperc < 0.0)
        {
            return 321;
        }
        if (Hum < 0.0 || SUum < 0.0 || SLum < 0.0)
        {
            return 322;
        }
        if (k0 > 1.0 || k1 > 1.0 || k2 > 1.0 || kperc > 1.0)
        {
            return 323;
        }
        return 0;
    }

    /// <summary>
    /// Valida passes p[0] to p[16] in argument order, not field order. The value stored in saved
    /// reaches FLAND1 as RSERV.
    /// </summary>
    internal static unsafe void Sac_Parametros(Modelo_sac* self, double uztwm, double uzfwm, double uzk, double pctim, double adimp, double riva, double zperc, double rexp, double lztwm, double lzfsm, double lzfpm, double lzsk, double lzpk, double pfree, double side, double saved, double dt)
    {
        self->adimp = adimp;
        self->lzfpm = lzfpm;
        self->lzfsm = lzfsm;
        self->lztwm = lztwm;
        self->lzpk = lzpk;
        self->lzsk = lzsk;
        self->pctim = pctim;
        self->pfree = pfree;
        self->uzfwm = uzfwm;
        self->uztwm = uztwm;
        self->uzk = uzk;
        self->rexp = rexp;
        self->riva = riva;
        self->zperc = zperc;
        self->side = side;
        self->saved = saved;
        self->dt = dt;
    }

    internal static unsafe void Sac_Estados(Modelo_sac* self, double uztwc_u, double uzfwc_u, double lztwc_u, double lzfsc_u, double lzfpc_u, double adim_u)
    {
        self->uztwc = uztwc_u;
        self->uzfwc = uzfwc_u;
        self->lztwc = lztwc_u;
        self->lzfsc = lzfsc_u;
        self->lzfpc = lzfpc_u;
        self->adimc = adim_u;
    }

    /// <summary>
    /// Each check runs over every store, so one bad value is enough for its code. The additional
    /// impervious content is bounded by adimp.
    /// </summary>
    internal static unsafe int Sac_Valida(Modelo_sac* self, double uztwm, double uzfwm, double uzk, double pctim, double adimp, double riva, double zperc, double rexp, double lztwm, double lzfsm, double lzfpm, double lzsk, double lzpk, double pfree, double side, double saved, double dt, double uztwc_u, double uzfwc_u, double lztwc_u, double lzfsc_u, double lzfpc_u, double adim_u)
    {
        if (uztwm < 0.0 || uzfwm < 0.0 || uzk < 0.0 || pctim < 0.0 || adimp < 0.0 || riva < 0.0 || zperc < 0.0 || rexp < 0.0 || lztwm < 0.0 || lzfsm < 0.0 || lzfpm < 0.0 || lzsk < 0.0 || lzpk < 0.0 || pfree < 0.0 || side < 0.0 || saved < 0.0 || dt < 0.0)
        {
            return 331;
        }
        if (uztwc_u < 0.0 || uzfwc_u < 0.0 || lztwc_u < 0.0 || lzfsc_u < 0.0 || lzfpc_u < 0.0 || adim_u < 0.0)
        {
            return 332;
        }
        if (uztwc_u > uztwm || uzfwc_u > uzfwm || lztwc_u > lztwm || lzfsc_u > lzfsm || lzfpc_u > lzfpm || adim_u > adimp)
        {
            return 333;
        }
        return 0;
    }

    internal static unsafe void Nieve1_Estados(Modelo_Nieve_1* self, double Num)
    {
        self->N = Num;
    }

    internal static unsafe void Nieve1_Parametros(Modelo_Nieve_1* self, double tt, double dd)
    {
        self->Tt = tt;
        self->DD = dd;
    }

    /// <summary>
    /// Hum is the initial snow pack N.
    /// </summary>
    internal static unsafe int Nieve1_Valida(Modelo_Nieve_1* self, double tt, double dd, double Hum)
    {
        if (tt < 0.0 || dd < 0.0)
        {
            return 420;
        }
        if (Hum < 0.0)
        {
            return 421;
        }
        return 0;
    }

    internal static unsafe void Nieve2_Parametros(Modelo_Nieve_2* self, double an, double bp, double tecta_cr, double tcp1, double tcp2, double tcr)
    {
        self->An = an;
        self->Bp = bp;
        self->Ocr = tecta_cr;
        self->Tcp1 = tcp1;
        self->Tcp2 = tcp2;
        self->Tcr = tcr;
    }

    internal static unsafe void Nieve2_Estados(Modelo_Nieve_2* self, double Hum, double Tectaum)
    {
        self->H = Hum;
        self->O = Tectaum;
    }

    /// <summary>
    /// States are checked before parameters, and Valida passes states first. Tcp1 and Tcr may go
    /// down to -5, while the other values must be non-negative.
    /// </summary>
    internal static unsafe int Nieve2_Valida(Modelo_Nieve_2* self, double Hum, double Tectaum, double an, double bp, double tecta_cr, double tcp1, double tcp2, double tcr)
    {
        if (Hum < 0.0 || Tectaum < 0.0)
        {
            return 424;
        }
        if (an < 0.0 || bp < 0.0 || tecta_cr < 0.0 || tcp1 < -5.0 || tcp2 < 0.0 || tcr < -5.0)
        {
            return 423;
        }
        return 0;
    }

    internal static unsafe void Gr2m_Parametros(Modelo_gr2m* self, double x1, double x5)
    {
        self->X1 = x1;
        self->X5 = x5;
    }

    internal static unsafe void Gr2m_Estados(Modelo_gr2m* self, double Sum, double Rum)
    {
        self->S = Sum;
        self->R = Rum;
    }

    /// <summary>
    /// State signs are checked before parameter signs, then the production store against X1.
    /// </summary>
    internal static unsafe int Gr2m_Valida(Modelo_gr2m* self, double x1, double x5, double Sum, double Rum)
    {
        if (Sum < 0.0 || Rum < 0.0)
        {
            return 501;
        }
        if (x1 < 0.0 || x5 < 0.0)
        {
            return 502;
        }
        if (Sum > x1)
        {
            return 503;
        }
        return 0;
    }

    internal static unsafe void Gr4j_Parametros(Modelo_gr4j* self, double x1, double x2, double x3, double x4)
    {
        self->X1 = x1;
        self->X2 = x2;
        self->X3 = x3;
        self->X4 = x4;
    }

    internal static unsafe void Gr4j_Estados(Modelo_gr4j* self, double Sum, double Rum)
    {
        self->S = Sum;
        self->R = Rum;
    }

    /// <summary>
    /// The capacity checks compare against the stored X1 and X3, not the arguments, so the
    /// parameters must be stored before validating.
    /// </summary>
    internal static unsafe int Gr4j_Valida(Modelo_gr4j* self, double x1, double x2, double x3, double x4, double Sum, double Rum)
    {
        if (x1 < 0.0 || x3 < 0.0)
        {
            return 341;
        }
        if (Sum < 0.0 || Rum < 0.0)
        {
            return 342;
        }
        // Reads the stored capacity; with Gr4j_Parametros called first, this equals x1.
        if (Sum > self->X1)
        {
            return 343;
        }
        if (Rum > self->X3)
        {
            return 344;
        }
        return 0;
    }

    internal static unsafe void Awbm_Parametros(Modelo_awbm* self, double cave, double bfi, double kb, double a1, double a2, double a3)
    {
        self->Cave = cave;
        self->Bfi = bfi;
        self->Kb = kb;
        self->A1 = a1;
        self->A2 = a2;
        self->A3 = a3;
    }

    internal static unsafe void Awbm_Estados(Modelo_awbm* self, double v1um, double v2um, double v3um, double vacuum)
    {
        self->V1 = v1um;
        self->V2 = v2um;
        self->V3 = v3um;
        self->Vacu = vacuum;
    }

    /// <summary>
    /// Kb is the only value checked against an upper bound of 1.
    /// </summary>
    internal static unsafe int Awbm_Valida(Modelo_awbm* self, double cave, double bfi, double kb, double a1, double a2, double a3, double v1um, double v2um, double v3um, double vacuum)
    {
        if (cave < 0.0 || bfi < 0.0 || kb < 0.0 || a1 < 0.0 || a2 < 0.0 || a3 < 0.0)
        {
            return 351;
        }
        if (v1um < 0.0 || v2um < 0.0 || v3um < 0.0 || vacuum < 0.0)
        {
            return 352;
        }
        if (kb > 1.0)
        {
            return 353;
        }
        return 0;
    }
}
