# Writes the Tornevia fluid database files (CP*.DTR, CP18.DTR, cp_ver.txt) that CPWCOMP.vb and
# FLUID.vb read, for two fluids: 1 water, 2 air. Run with Debian's python3 and python3-iapws:
#   python3 make_data.py        (writes the files beside this script)
# Fluid constants and saturated-liquid, ideal-gas and dilute-gas values come from the public
# reference formulations that python3-iapws implements (IAPWS-95 and its transport and surface
# tension releases for water; Lemmon's pseudo-pure air for air). The Lee-Kesler tables CP11,
# CP12, CP14, CP15 are solved from the Lee-Kesler equation with the constants in CPWCOMP.SetUp.vb's
# SetUp, on the grids SetUp sets. Water uses the engine's water reference term (JPL2 = 1): its
# tables CP13 (vapour Z) and CP16 (liquid reduced volume) are solved from IAPWS-95 (CP16's TR 0.35
# row fitted, below), and the constants of the term's equation (Q's 70 coefficients on tau = 1000/T
# and density in g/cm3, the vapour pressure series FFW) are fitted to IAPWS-95 in the form WATER
# and P3SATCALC evaluate.
# The unused CP19 is empty. It also prints SetUp's saturation table lines (VLSATS, ZVSATS on
# TRSAT: the Lee-Kesler fluids from their equation at the Lee-Kesler vapour pressure, water from
# IAPWS-95) and the water term's constants.
import math, os, struct
import numpy as np
from iapws import IAPWS95
from iapws.humidAir import Air

HERE = os.path.dirname(os.path.abspath(__file__))
R0 = 8314.39

# Lee-Kesler constants (the same as CPWCOMP.SetUp.vb SetUp): simple fluid [0], reference fluid [1].
LK = dict(b1=(0.1181193, 0.2026579), b2=(0.265728, 0.331511), b3=(0.15479, 0.027655),
          b4=(0.030323, 0.203488), c1=(0.0236744, 0.0313385), c2=(0.0186984, 0.0503618),
          c3=(0.0, 0.016901), c4=(0.042724, 0.041577), d1=(0.0000155488, 0.000048736),
          d2=(0.0000623689, 0.00000740336), beta=(0.65392, 1.226), gamma=(0.060167, 0.03754))
OMR = 0.3978
# Lee-Kesler vapour pressure, ln PR = f0 + OM f1 (SetUp's LKA: f0; LKC: f0 + OMR f1).
F0 = (5.92714, -6.09648, -1.28862, 0.169347)
F1 = (15.2518, -15.6875, -13.4721, 0.43577)
# The grids of SetUp (TTAB, PTAB, TRSAT): ESTABLE needs a first node at or below every TR and PR
# it meets, and a last one above them (TR up to 1300 K / TC, PR up to PMAX = 20 PC).
TTAB = [0.30, 0.35, 0.40, 0.45, 0.50, 0.55, 0.60, 0.65, 0.70, 0.75, 0.80, 0.85, 0.90, 0.93, 0.95,
        0.97, 0.98, 0.99, 1.00, 1.01, 1.02, 1.05, 1.10, 1.15, 1.20, 1.30, 1.40, 1.50, 1.60, 1.70,
        1.80, 1.90, 2.00, 2.20, 2.40, 2.60, 2.80, 3.00, 3.50, 4.00, 5.00, 7.00, 10.00]
TRSAT = [0.30, 0.35, 0.40, 0.45, 0.50, 0.55, 0.60, 0.65, 0.70, 0.75, 0.80, 0.85, 0.88, 0.90, 0.92,
         0.94, 0.95, 0.96, 0.97, 0.98, 0.99, 1.00]
PTAB = [0.0, 0.01, 0.05, 0.10, 0.20, 0.40, 0.60, 0.80, 1.00, 1.20, 1.50, 2.00, 3.00, 5.00, 7.00, 10.00,
        15.00, 20.00]


def lk_pr(i, tr, vr):
    """Reduced pressure of Lee-Kesler fluid i at reduced temperature tr and volume vr."""
    g = LK
    b = g['b1'][i] - g['b2'][i] / tr - g['b3'][i] / tr ** 2 - g['b4'][i] / tr ** 3
    c = g['c1'][i] - g['c2'][i] / tr + g['c3'][i] / tr ** 3
    d = g['d1'][i] + g['d2'][i] / tr
    gv = g['gamma'][i] / vr ** 2
    z = 1 + b / vr + c / vr ** 2 + d / vr ** 5 + g['c4'][i] / (tr ** 3 * vr ** 2) * (g['beta'][i] + gv) * math.exp(-gv)
    return z * tr / vr


def lk_roots(i, tr, pr):
    """(liquid, vapour) reduced volumes. Where a branch has no root at pr, the branch's
    spinodal volume (where its pressure turns) stands in, so the tables stay continuous."""
    pr = max(pr, 1e-12)
    vs, top = [0.02], max(1e5, 10 * tr / pr)
    while vs[-1] < top:
        vs.append(vs[-1] * 1.01)
    ps = [lk_pr(i, tr, v) - pr for v in vs]
    roots = []
    for k in range(len(vs) - 1):
        if ps[k] == 0 or (ps[k] > 0) != (ps[k + 1] > 0):
            a, b = vs[k], vs[k + 1]
            for _ in range(80):
                m = 0.5 * (a + b)
                if (lk_pr(i, tr, a) - pr > 0) == (lk_pr(i, tr, m) - pr > 0):
                    a = m
                else:
                    b = m
            roots.append(0.5 * (a + b))
    turns = [k for k in range(1, len(vs) - 1) if (ps[k] - ps[k - 1]) * (ps[k + 1] - ps[k]) < 0]
    liq = roots[0] if roots and (not turns or roots[0] < vs[turns[0]]) else vs[turns[0]]
    vap = roots[-1] if roots and (not turns or roots[-1] > vs[turns[-1]]) else vs[turns[-1]]
    return liq, vap


def write(name, fmt, values):
    with open(os.path.join(HERE, name), 'wb') as f:
        for v in values:
            f.write(struct.pack('<' + fmt, v))


# Lee-Kesler tables: vapour Z (CP11 simple, CP12 reference) and liquid reduced volume (CP14,
# CP15), row by row in temperature, JNP pressures a row.
for i, (zfile, vfile) in enumerate((('CP11.DTR', 'CP14.DTR'), ('CP12.DTR', 'CP15.DTR'))):
    zs, vls = [], []
    for tr in TTAB:
        for pr in PTAB:
            liq, vap = lk_roots(i, tr, pr)
            zs.append(max(pr, 1e-12) * vap / tr)
            vls.append(liq)
    write(zfile, 'f', zs)
    write(vfile, 'f', vls)
open(os.path.join(HERE, 'CP19.DTR'), 'wb').close()

# The water reference term: water's constants as SetUp sets them (TQW, PCW in MPa, RRW in J/(g K),
# so that PCW / (RRW TQW VR) is a density in g/cm3) and the fixed constants of the form.
W95 = IAPWS95()
TQW, PCW, RRW, RHOCW = IAPWS95.Tc, IAPWS95.Pc, 0.46151805, IAPWS95.rhoc / 1000
TAUC, EW = 1000 / TQW, 4.8


def w_pressure(rho, t):
    """IAPWS-95 pressure (MPa) of water at density rho (g/cm3) and t (K)."""
    return rho * RRW * t * (1 + rho / RHOCW * W95._phir(TQW / t, rho / RHOCW)['fird'])


def w_roots(tr, pr):
    """(liquid, vapour) densities of water at TR, PR, with the spinodal where a branch has none."""
    t, p = tr * TQW, max(pr, 1e-12) * PCW
    rs = list(np.geomspace(1e-14, 1.4, 250))
    ps = [w_pressure(r, t) - p for r in rs]
    roots = []
    for k in range(len(rs) - 1):
        if (ps[k] > 0) != (ps[k + 1] > 0):
            a, b = rs[k], rs[k + 1]
            for _ in range(50):
                m = 0.5 * (a + b)
                if (w_pressure(a, t) - p > 0) == (w_pressure(m, t) - p > 0):
                    a = m
                else:
                    b = m
            roots.append(0.5 * (a + b))
    turns = [k for k in range(1, len(rs) - 1) if (ps[k] - ps[k - 1]) * (ps[k + 1] - ps[k]) < 0]
    if not roots and not turns:
        roots = [p / (RRW * t)]
    liq = roots[-1] if roots and (not turns or roots[-1] > rs[turns[-1]]) else rs[turns[-1]]
    vap = roots[0] if roots and (not turns or roots[0] < rs[turns[0]]) else rs[turns[0]]
    return liq, vap


def w_vr(rho):
    return PCW / (RRW * TQW * rho)


zs, vls = [], []
for tr in TTAB:
    for pr in PTAB:
        liq, vap = w_roots(tr, pr)
        zs.append(max(pr, 1e-12) * w_vr(vap) / tr)
        vls.append(w_vr(liq))
# ESINTERP takes liquid water between the triple point and TR 0.45 from a cubic in TR through the
# rows 0.35 to 0.50. At TR 0.35 (226 K) IAPWS-95 has no liquid, and its spinodal stand-in bent that
# cubic (the liquid's compressibility came out 8 % low at 10 C): the row is fitted so that the cubic
# follows IAPWS-95 there.
i, trs = TTAB.index(0.35), np.linspace(273.16 / TQW, 0.45, 12)
lag = [[np.prod([(tr - n) / (TTAB[i + k] - n) for n in TTAB[i:i + 4] if n != TTAB[i + k]]) for k in range(4)] for tr in trs]
for j, pr in enumerate(PTAB):
    rest = [w_vr(w_roots(tr, pr)[0]) - sum(l[k] * vls[(i + k) * len(PTAB) + j] for k in (1, 2, 3)) for tr, l in zip(trs, lag)]
    vls[i * len(PTAB) + j] = sum(l[0] * r for l, r in zip(lag, rest)) / sum(l[0] ** 2 for l in lag)
write('CP13.DTR', 'f', zs)
write('CP16.DTR', 'f', vls)


def q_terms(rho, tau):
    """WATER's Q = sum over j of Y_j(tau) times (sum over i of AW(i, j) R_ij(rho)): its 70 terms,
    (i, j) in AW order, with their tau and rho derivatives."""
    b, bt, br = [], [], []
    for j in range(1, 8):
        ra = 0.634 if j == 1 else 1.0
        if j == 1:
            y, yt = 1.0, 0.0
        else:
            y = (tau - TAUC) * (tau - 2.5) ** (j - 2)
            yt = (tau - 2.5) ** (j - 2) + ((j - 2) * (tau - TAUC) * (tau - 2.5) ** (j - 3) if j > 2 else 0.0)
        for i in range(1, 11):
            if i <= 8:
                r, rr = (rho - ra) ** (i - 1), ((i - 1) * (rho - ra) ** (i - 2) if i > 1 else 0.0)
            else:
                e = math.exp(-EW * rho)
                r, rr = (e, -EW * e) if i == 9 else (rho * e, (1 - EW * rho) * e)
            b.append(y * r)
            bt.append(yt * r)
            br.append(y * rr)
    return b, bt, br


# Fit on stable states from 273.16 K to 1273.15 K: the residual Helmholtz energy rho Q, Z - 1 and
# the residual tau term, each dimensionless, against IAPWS-95.
rows, rhs = [], []
for t in np.linspace(273.16, 1273.15, 90):
    if t < TQW:
        rl, rv, _ = W95._saturation(t)
        rl, rv = rl / 1000, rv / 1000
    for rho in np.concatenate([np.geomspace(1e-5, 0.3, 25), np.linspace(0.3, 1.25, 40)]):
        if t < TQW and (rv * 1.05 < rho < rl * 0.95 or rho > rl * 1.3):
            continue
        ph = W95._phir(TQW / t, rho / RHOCW)
        if not 0 < w_pressure(rho, t) < 1000:
            continue
        tau = 1000 / t
        b, bt, br = q_terms(rho, tau)
        rows += [[rho * x for x in b], [rho * x + rho * rho * y for x, y in zip(b, br)], [rho * tau * x for x in bt]]
        rhs += [ph['fir'], rho / RHOCW * ph['fird'], TQW / t * ph['firt']]
rows = np.array(rows)
scale = np.abs(rows).max(axis=0)
AW = np.linalg.lstsq(rows / scale, np.array(rhs), rcond=None)[0] / scale
# The vapour pressure series of P3SATCALC: ln(P/PCW) = (TQW - T) / (100 T) sum FFW(i) x^(i-1),
# x = 0.65 - 0.01 (T - 273.15).
ts = np.linspace(273.16, TQW - 0.5, 200)
xs = 0.65 - 0.01 * (ts - 273.15)
lhs = np.array([[(TQW - t) / (100 * t) * x ** k for k in range(8)] for t, x in zip(ts, xs)])
FFW = np.linalg.lstsq(lhs, np.array([math.log(W95._saturation(t)[2] / 1000 / PCW) for t in ts]), rcond=None)[0]

# The fluids: (Formula, Name, Synonym, Synonym2, Structure), the formulation, its saturated
# state at T, and the fluid's triple and freezing points.
FLUIDS = [
    (('H2O', 'WATER', 'WATER', '', 'H-O-H'), IAPWS95, lambda T: IAPWS95(T=T, x=0), 273.16, 273.15),
    (('N2+O2+AR', 'AIR', 'AIR', '', ''), Air, lambda T: Air(T=T, x=0), Air.Tt, Air.Tt),
]
TVAP = [50.0 + 125.0 * k for k in range(11)]   # TVAPTAB, VMUGrid, VKGrid: 50 K to 1300 K
cp0, cp1, tab = [], [], {n: [] for n in ('CP2', 'CP3', 'CP4', 'CP5', 'CP6', 'CP7', 'CP9', 'CP10',
                                         'CP30', 'CP31', 'CP8A', 'CP8B', 'CP8C', 'CP8D')}
info = []
for names, cls, sat, tlo, tf in FLUIDS:
    mw, tc, pc = cls.M, cls.Tc, cls.Pc * 1e6
    vc = 1.0 / cls.rhoc
    dpm = cls.momentoDipolar
    # Lucas' polarity classes from the reduced dipole moment 52.46 dpm^2 PC[bar] / TC^2.
    mur = 52.46 * dpm ** 2 * (pc / 1e5) / tc ** 2
    jpl = 0 if mur < 0.022 else (1 if mur < 0.075 else 2)
    cp0 += [1, jpl, 1 if cls is IAPWS95 else 0, 1, 1, 0]   # JCT, JPL, JPL2, JLST, JST (status 1), spare
    cp1 += [mw, tlo, tc, tf, cls.Tb, tc, pc, vc, 0.0, dpm, 0.0, 0.0, 0.0]
    info += [s.ljust(40)[:40] for s in names]
    nodes = [tlo + (tc - tlo) * k / 10 for k in range(11)]
    states = [sat(t) for t in nodes[:10]] + [sat(tc * (1 - 1e-6))]
    liq = [s.Liquid if hasattr(s, 'Liquid') and s.Liquid is not None else s for s in states]
    tab['CP2'] += [l.rho for l in liq]
    tab['CP3'] += [l.cp * 1000 * (1 - t / tc) for l, t in zip(liq[:10], nodes[:10])] + [0.0]
    tab['CP4'] += [l.k for l in liq]
    tab['CP5'] += [l.mu for l in liq]
    tab['CP6'] += [(s.sigma or 0.0) for s in states[:10]] + [0.0]
    tab['CP7'] += [math.log(s.P * 1e6 / pc) for s in states[:10]] + [0.0]
    tab['CP9'] += [(l.h - liq[0].h) * 1000 for l in liq]
    tab['CP10'] += [(l.s - liq[0].s) * 1000 for l in liq]
    # Ideal gas and dilute gas on the vapour grid; H0 and S0 integrate CP0 from 50 K.
    f = cls()
    c = lambda t: f._prop0(1e-9, t).cp * 1000
    h0 = s0 = 0.0
    for k, t in enumerate(TVAP):
        if k:
            n, a = 200, TVAP[k - 1]
            for j in range(n):
                tm = a + (t - a) * (j + 0.5) / n
                h0 += c(tm) * (t - a) / n
                s0 += c(tm) / tm * (t - a) / n
        tab['CP8A'].append(c(t))
        tab['CP8B'].append(h0)
        tab['CP8C'].append(s0)
        visco = f._visco(1e-9, t, None) if cls is IAPWS95 else f._visco(1e-9, t)
        thermo = f._thermo(1e-9, t, None) if cls is IAPWS95 else f._thermo(1e-9, t)
        tab['CP30'].append(visco)
        tab['CP31'].append(thermo)
    # CP8D: TZERO and the zero-point offsets are recomputed by ZEROPOINT at every start;
    # the heats of formation (records 9, 10) are not read by any calculation.
    tab['CP8D'] += [max(tlo, 273.15)] + [0.0] * 9

# FLUID.LoadTorneviaFluidsFromDisk reads the status word of 826 fluid slots: the slots past the
# fluids here are empty (status 0).
write('CP0.DTR', 'h', cp0 + [0] * 6 * (826 - len(FLUIDS)))
write('CP1.DTR', 'f', cp1)
for n, v in tab.items():
    write(n + '.DTR', 'f', v)
with open(os.path.join(HERE, 'CP18.DTR'), 'wb') as f:
    f.write(''.join(info).encode('ascii'))
with open(os.path.join(HERE, 'cp_ver.txt'), 'w') as f:
    f.write('1.4\n')

# Saturated liquid reduced volume and vapour Z of the simple (1) and reference (2) fluids.
for i, om in ((0, 0.0), (1, OMR)):
    vl, zv = [], []
    for tr in TRSAT:
        pr = math.exp(sum((a + om * b) * f for a, b, f in zip(F0, F1, (1, 1 / tr, math.log(tr), tr ** 6))))
        liq, vap = lk_roots(i, tr, pr)
        vl.append('VLSATS(%d, %d) = %.5g' % (i + 1, len(vl) + 1, liq))
        zv.append('ZVSATS(%d, %d) = %.5g' % (i + 1, len(zv) + 1, pr * vap / tr))
    for k in range(0, 22, 4):
        print('        ' + ' : '.join(vl[k:k + 4]))
    for k in range(0, 22, 4):
        print('        ' + ' : '.join(zv[k:k + 4]))
# Water's saturated liquid reduced volume and vapour Z, and the water term's constants.
vl, zv = [], []
for tr in TRSAT:
    t = min(max(tr * TQW, 273.16), 0.9999 * TQW)    # no saturation below the triple point
    rl, rv, ps = W95._saturation(t)
    vl.append('VLSATS(3, %d) = %.5g' % (len(vl) + 1, w_vr(rl / 1000)))
    zv.append('ZVSATS(3, %d) = %.5g' % (len(zv) + 1, ps / 1000 / PCW * w_vr(rv / 1000) * TQW / t))
for lines in (vl, zv):
    for k in range(0, 22, 4):
        print('        ' + ' : '.join(lines[k:k + 4]))
aw = ['AW(%d, %d) = %.9g' % (i, j, AW[(j - 1) * 10 + i - 1]) for j in range(1, 8) for i in range(1, 11)]
for k in range(0, 70, 5):
    print('        ' + ' : '.join(aw[k:k + 5]))
ffw = ['FFW(%d) = %.9g' % (i + 1, v) for i, v in enumerate(FFW)]
print('        ' + ' : '.join(ffw[:4]))
print('        ' + ' : '.join(ffw[4:]))
