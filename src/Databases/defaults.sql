-- defaults.mdb: display formats, the user's units (abbrv values of units.mdb) and the print header.
CREATE TABLE defaults (VolumeDisplayDigitsFormat TEXT, MassDisplayDigitsFormat TEXT, PressureDisplayDigitsFormat TEXT,
  UnitlessDisplayDigitsFormat TEXT, VelocityDisplayDigitsFormat TEXT, LengthDisplayDigitsFormat TEXT,
  FlowVolumeUnit TEXT, FlowMassUnit TEXT, FlowTimeUnit TEXT, PressureUnit TEXT, TemperatureUnit TEXT,
  VelocityUnit TEXT, HeaderLine1 TEXT, HeaderLine2 TEXT, HeaderLine3 TEXT);
INSERT INTO defaults VALUES
('#,##0.00', '#,##0.00', '#,##0.00', '#,##0', '#,##0.00', '#0.0',
 'gal', 'lb', 'min', 'psi-G', 'deg F', 'ft/sec',
 'Sample Flow Instruments Inc.', '100 Example Road, Springfield, ST 00000', 'Phone (555) 010-0100');
