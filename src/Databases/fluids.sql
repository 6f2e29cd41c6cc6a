-- fluids.mdb: made-up starting properties near room temperature.
CREATE TABLE liquids (name TEXT, density DOUBLE, densityunit TEXT, viscosity DOUBLE, viscosityunit TEXT);
INSERT INTO liquids (name, density, densityunit, viscosity, viscosityunit) VALUES
('Water', 62.37, 'lb/ft^3', 1.0, 'cP'),
('Sea Water', 64.0, 'lb/ft^3', 1.08, 'cP'),
('Ethylene Glycol', 69.4, 'lb/ft^3', 16.1, 'cP'),
('Methanol', 49.4, 'lb/ft^3', 0.54, 'cP'),
('Ethanol', 49.3, 'lb/ft^3', 1.07, 'cP'),
('Acetone', 49.4, 'lb/ft^3', 0.31, 'cP'),
('Gasoline', 46.8, 'lb/ft^3', 0.6, 'cP'),
('Kerosene', 50.6, 'lb/ft^3', 1.6, 'cP'),
('Diesel Fuel', 53.0, 'lb/ft^3', 3.0, 'cP');

CREATE TABLE gases (name TEXT, viscosity DOUBLE, z DOUBLE, gs DOUBLE);
INSERT INTO gases (name, viscosity, z, gs) VALUES
('Air', 0.0181, 1.0, 1.0),
('Nitrogen', 0.0176, 1.0, 0.967),
('Oxygen', 0.0205, 0.999, 1.105),
('Carbon Dioxide', 0.0147, 0.995, 1.519),
('Methane', 0.0110, 0.998, 0.554),
('Natural Gas', 0.0108, 0.998, 0.60),
('Hydrogen', 0.0088, 1.0, 0.0696),
('Argon', 0.0223, 0.999, 1.379),
('Helium', 0.0196, 1.0, 0.138);

CREATE TABLE liquifiedgas (name TEXT, density DOUBLE, densityunit TEXT, viscosity DOUBLE, viscosityunit TEXT);
INSERT INTO liquifiedgas (name, density, densityunit, viscosity, viscosityunit) VALUES
('Propane', 31.6, 'lb/ft^3', 0.11, 'cP'),
('Butane', 36.0, 'lb/ft^3', 0.17, 'cP'),
('Ammonia', 38.2, 'lb/ft^3', 0.14, 'cP');
