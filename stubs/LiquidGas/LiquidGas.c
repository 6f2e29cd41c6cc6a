/*
 * Stand-in for the vendor's LiquidGas.dll (stubs/): ZendeTecLiquidDensity
 * returns the molar density (mol/L) of saturated liquid propane from the
 * Rackett equation (Spencer-Danner form):
 *
 *     V = (R Tc / Pc) * Zra ^ (1 + (1 - T/Tc) ^ (2/7))        density = 1 / V
 *
 * with the critical point of propane, Tc 369.83 K and Pc 4.248 MPa, and its
 * Rackett factor Zra 0.2766. It gives about 11.1 mol/L at 300 K and
 * 13.2 mol/L at 231 K; at and above Tc it gives the critical density, about
 * 5.0 mol/L. The liquid is taken as incompressible: the pressure is not
 * used. The fluid and gerg arguments are not used either (propane only).
 * The build compiles this file with gcc into libLiquidGas.so beside the
 * exe, which Mono loads for DllImport("LiquidGas.dll").
 */
#include <math.h>
#include <stdint.h>

#define GAS_CONSTANT 8.314462618    /* J/(mol K) */
#define PROPANE_TC   369.83         /* K */
#define PROPANE_PC   4.248          /* MPa */
#define PROPANE_ZRA  0.2766

double ZendeTecLiquidDensity(double temperatureK, double pressureMPa, int64_t fluid, int64_t gerg)
{
    double tau = 1.0 - temperatureK / PROPANE_TC;
    double volume;

    (void)pressureMPa;
    (void)fluid;
    (void)gerg;
    if (tau < 0.0)
        tau = 0.0;
    /* R Tc / Pc in L/mol: J/mol over MPa is 1e-6 m^3/mol, i.e. 1e-3 L/mol */
    volume = GAS_CONSTANT * PROPANE_TC / PROPANE_PC * 1e-3 * pow(PROPANE_ZRA, 1.0 + pow(tau, 2.0 / 7.0));
    return 1.0 / volume;
}
