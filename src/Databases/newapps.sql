-- newapps.mdb: the user's stored applications (empty at the start).
CREATE TABLE Customer (CustomerIndex INTEGER PRIMARY KEY, CompanyName TEXT, ContactName TEXT, Address TEXT, City TEXT,
  State TEXT, PostalCode TEXT, Country TEXT, Phone TEXT, Fax TEXT, Email TEXT);
CREATE TABLE Application (ApplicationIndex INTEGER PRIMARY KEY, ApplicationName TEXT, CustomerIndex INTEGER,
  CompanyName TEXT, FluidType TEXT, Fluid TEXT, FlowRateType INTEGER);
CREATE TABLE Pipe (ApplicationIndex INTEGER, PipeType TEXT, PipeOD TEXT, PipeSchedule TEXT, DIN_Number TEXT,
  InsideDiameter DOUBLE, PipeUnits TEXT);
CREATE TABLE ProcessParameters (ApplicationIndex INTEGER, Condition INTEGER, FlowRate DOUBLE, FlowRateUnit TEXT,
  FlowRateTime TEXT, Temperature DOUBLE, TemperatureUnit TEXT, Pressure DOUBLE, PressureUnit TEXT);
CREATE TABLE othergas (name TEXT, viscosity DOUBLE, z DOUBLE, gs DOUBLE);
CREATE TABLE otherliquid (name TEXT, density DOUBLE, densityunit TEXT, viscosity DOUBLE, viscosityunit TEXT);
CREATE TABLE liquifiedgas (name TEXT, density DOUBLE, densityunit TEXT, viscosity DOUBLE, viscosityunit TEXT);
CREATE TABLE SpecifiedMeters (ApplicationIndex INTEGER, MeterIndex INTEGER, ParentNumber TEXT, TagNumber TEXT,
  ProcessFluid TEXT, ProbeLength_MeterSize TEXT, ProcessConnection_Flange TEXT, ConnectionMaterial TEXT,
  ElectronicsMounting TEXT, DisplayOptions TEXT, InputPower TEXT, OutputSignal TEXT, ProcessTemperature TEXT,
  PressureTransducer TEXT, PrintInfo INTEGER, MeterSizeName TEXT, InsideDiameter DOUBLE, InsidiameterUnit TEXT,
  SerialNumber TEXT, SpecialNotes TEXT, SpecifiedMeterWarnings TEXT);
CREATE TABLE Accessories (ApplicationIndex INTEGER, MeterIndex INTEGER, Qty TEXT, OrderCode TEXT, description TEXT);
