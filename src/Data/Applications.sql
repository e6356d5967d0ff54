-- Applications database: stored applications and customers (no rows shipped). Run by the OleDb
-- stand-in when Applications.db is not there yet. Condition is 1 minimum, 2 nominal, 3 maximum.
CREATE TABLE Customer (CustomerIndex INTEGER PRIMARY KEY, CompanyName TEXT, Contact TEXT);
-- CompanyName is " " when no customer is associated.
CREATE TABLE Application (ApplicationIndex INTEGER PRIMARY KEY, ApplicationName TEXT, ApplicationFluidType TEXT,
    ApplicationFluid TEXT, CustomerIndex INTEGER, CompanyName TEXT);
CREATE TABLE AppPipe (ApplicationIndex INTEGER, ApplicationPipeType TEXT, ApplicationPipeOD TEXT, DIN_Number INTEGER,
    PipeInsideDiameter DOUBLE, ApplicationPipeUnits TEXT);
CREATE TABLE AppFlowRate (ApplicationIndex INTEGER, Condition INTEGER, FlowRateValue DOUBLE, FlowRateUnit TEXT,
    FlowRateTime TEXT, FlowRateType INTEGER, DensityValue DOUBLE, DensityUnit TEXT, ViscosityValue DOUBLE, ViscosityUnit TEXT);
CREATE TABLE AppTemperature (ApplicationIndex INTEGER, Condition INTEGER, TemperatureValue DOUBLE, TemperatureUnit TEXT);
CREATE TABLE AppPressure (ApplicationIndex INTEGER, Condition INTEGER, PressureValue DOUBLE, PressureUnit TEXT);
-- The density and viscosity of a named fluid at each condition.
CREATE TABLE OtherGas (FluidName TEXT, Condition INTEGER, DensityValue DOUBLE, DensityUnit TEXT, ViscosityValue DOUBLE, ViscosityUnit TEXT);
CREATE TABLE OtherLiquid (FluidName TEXT, Condition INTEGER, DensityValue DOUBLE, DensityUnit TEXT, ViscosityValue DOUBLE, ViscosityUnit TEXT);
CREATE TABLE LiquifiedGas (FluidName TEXT, Condition INTEGER, DensityValue DOUBLE, DensityUnit TEXT, ViscosityValue DOUBLE, ViscosityUnit TEXT);
-- MeterNumber is the meter's place (1, 2, ...) among the application's specified meters.
CREATE TABLE SpecifiedMeters (ApplicationIndex INTEGER, MeterNumber INTEGER, MeterIndex INTEGER, TagNumber TEXT,
    ParentNumber TEXT, ProcessFluid TEXT, ElectronicsMounting TEXT, DisplayOptions TEXT, InputPower TEXT,
    OutputSignal TEXT, ProcessTemperature TEXT, PressureTransducer TEXT, ProcessConnection_Flange TEXT,
    ConnectionMaterial TEXT, ProbeLength_MeterSize TEXT, MeterMaterial TEXT, MeterSizeName TEXT, InsideDiameter DOUBLE,
    InsidiameterUnit TEXT, ExtZeroScale DOUBLE, ExtFullScale DOUBLE, SpecifiedMeterWarnings TEXT, SerialNumber TEXT,
    SpecialNotes TEXT, PrintInfo INTEGER, HasBeenPrinted INTEGER);
CREATE TABLE SpecifiedAccessories (ApplicationIndex INTEGER, MeterNumber INTEGER, Qty INTEGER, OrderCode TEXT, Description TEXT);
