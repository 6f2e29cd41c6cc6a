-- units.mdb: one table per quantity. factor = how many base units one unit is.
-- pressure: psi-A = value * factor + gauge * 14.696. temperature: K = (value + offset) * factor.
CREATE TABLE volume (abbrv TEXT, factor DOUBLE);
INSERT INTO volume (abbrv, factor) VALUES
('ft^3', 1), ('gal', 0.13368), ('m^3', 35.3147), ('l', 0.0353147), ('bbl', 5.6146), ('in^3', 0.000578704);

CREATE TABLE mass (abbrv TEXT, factor DOUBLE);
INSERT INTO mass (abbrv, factor) VALUES
('lb', 1), ('kg', 2.20462), ('g', 0.00220462), ('ton', 2000), ('tonne', 2204.62);

CREATE TABLE time (abbrv TEXT, factor DOUBLE);
INSERT INTO time (abbrv, factor) VALUES
('sec', 1), ('min', 60), ('hr', 3600), ('day', 86400);

CREATE TABLE pressure (abbrv TEXT, factor DOUBLE, gauge INTEGER);
INSERT INTO pressure (abbrv, factor, gauge) VALUES
('psi-A', 1, 0), ('psi-G', 1, 1), ('atm(std)-A', 14.6959, 0), ('bar-A', 14.5038, 0), ('bar-G', 14.5038, 1),
('kPa-A', 0.145038, 0), ('kPa-G', 0.145038, 1), ('MPa-A', 145.038, 0), ('MPa-G', 145.038, 1),
('kg/cm^2-A', 14.2233, 0), ('kg/cm^2-G', 14.2233, 1);

CREATE TABLE temperature (abbrv TEXT, factor DOUBLE, offset DOUBLE);
INSERT INTO temperature (abbrv, factor, offset) VALUES
('K', 1, 0), ('deg C', 1, 273.15), ('deg F', 0.5555556, 459.67), ('deg R', 0.5555556, 0);

CREATE TABLE length (abbrv TEXT, factor DOUBLE);
INSERT INTO length (abbrv, factor) VALUES
('in', 1), ('ft', 12), ('mm', 0.0393701), ('cm', 0.393701), ('m', 39.3701);

CREATE TABLE velocity (abbrv TEXT, factor DOUBLE);
INSERT INTO velocity (abbrv, factor) VALUES
('ft/sec', 1), ('ft/min', 0.0166667), ('m/sec', 3.28084), ('m/min', 0.0546807);

CREATE TABLE density (abbrv TEXT, factor DOUBLE);
INSERT INTO density (abbrv, factor) VALUES
('lb/ft^3', 1), ('kg/m^3', 0.062428), ('g/cm^3', 62.428), ('lb/gal', 7.48052);

CREATE TABLE viscosity (abbrv TEXT, factor DOUBLE);
INSERT INTO viscosity (abbrv, factor) VALUES
('cP', 1), ('Pa-s', 1000), ('lb/ft-sec', 1488.16), ('P', 100);
