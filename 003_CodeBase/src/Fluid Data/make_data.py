# Writes StandardFluids.dat, the standard fluid database of the system-properties dialog: a custom
# fluid database file (CUSTOM.vb) that the program opens as its own (source type 1), one record a
# fluid in the layout of CFluid.BuildStandardFluidString. Run with Debian's python3 and
# python3-iapws:   python3 make_data.py        (writes the file beside this script)
# Each fluid is a liquid at 1 atm, its properties fitted against temperature in deg. C over its
# liquid range, from the public reference formulations in python3-iapws (IAPWS-95 with the IAPWS
# viscosity and thermal conductivity releases for water; the IAPWS heavy water formulations):
#   density, specific heat, thermal conductivity, bulk modulus (isentropic, rho c^2): polynomials
#     in T (fit type -3);
#   viscosity: log10(mu) = A + B/T + C T + D T^2, T in K (fit type -6);
#   vapour pressure (saturation): log10(P) = A + B/T + C log10(T) + D T + E T^2, T in K (type -5).
import os
import numpy as np
from iapws import IAPWS95, D2O

HERE = os.path.dirname(os.path.abspath(__file__))
P_ATM = 0.101325  # MPa
FLUIDS = [("Water at 1 atm", IAPWS95, 0.0, 100.0, 0.02, 99.9),
          ("Heavy Water at 1 atm", D2O, 4.0, 100.0, 4.0, 100.0)]


def num(x):
    return "%.7g" % x


def poly(name, units, c):
    return [-3, units, len(c)] + list(c)


def record(name, cls, tmin, tmax, t0, t1):
    T = np.linspace(t0, t1, 60)
    K = T + 273.15
    liq = [cls(T=k, P=P_ATM) for k in K]
    rho = [s.rho for s in liq]
    mu = [s.mu * 1000 for s in liq]  # centipoise
    cp = [s.cp for s in liq]
    k = [s.k for s in liq]
    bulk = [s.rho * s.w ** 2 / 1000 for s in liq]  # kPa
    pv = [cls(T=x, x=0).P * 1000 for x in K]  # kPa
    visc = np.linalg.lstsq(np.column_stack([K ** 0, 1 / K, K, K ** 2]), np.log10(mu), rcond=None)[0]
    vap = np.linalg.lstsq(np.column_stack([K ** 0, 1 / K, np.log10(K), K, K ** 2]), np.log10(pv), rcond=None)[0]
    fields = [name, 1, name, 0, "deg. C", tmax, tmin, cls.M, 0, cls.Tc, "deg. K", cls.Pc, "MPa",
              cls.f_acent, 0, 0]
    fields += poly("Density", "kg/m3", np.polynomial.polynomial.polyfit(T, rho, 4))
    fields += [-6, "centipoise", 4] + list(visc)
    fields += [-5, "kPa", 5] + list(vap)
    fields += poly("SpecificHeat", "kJ/kg-K", np.polynomial.polynomial.polyfit(T, cp, 4))
    fields += poly("ThermalConductivity", "W/m-K", np.polynomial.polynomial.polyfit(T, k, 3))
    fields += [-3, "None", "None", 0, 0]  # no enthalpy table
    fields += ["None", -99999, 0, "None", 0]  # file name, reference enthalpy, no raw data
    fields += poly("BulkModulus", "kPa", np.polynomial.polynomial.polyfit(T, bulk, 4))
    fields += [-3, "None", 0, -3, "None", 0]  # no rigidity coefficient or yield stress
    fields += [-3, "None", "None", 0, 0]  # no density table
    fields += [6, 0, 0]  # data version, no solids, no NSL scale data
    return ",".join(num(f) if isinstance(f, (float, np.floating)) else str(f) for f in fields)


lines = ["[CUSTOM FLUIDS]", "Number = %d" % len(FLUIDS)] + [record(*f) for f in FLUIDS]
with open(os.path.join(HERE, "StandardFluids.dat"), "w", newline="\r\n") as out:
    out.write("\n".join(lines) + "\n")
