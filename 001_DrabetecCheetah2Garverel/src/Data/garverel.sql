-- The fan-selection data file: schema and sample data. The build turns this text into Data/garverel.dat
-- (a SQLite database, read through the OLE DB stand-in) with the sqlite3 command-line tool.
-- Units: volume m³/s, pressure Pa, power kW, speed rpm, sizes, widths, heights and pulleys mm, belt tension N.

CREATE TABLE tFanGroups (fFanGroupId TEXT PRIMARY KEY, fFanDesign TEXT);
CREATE VIEW vFanGroups AS SELECT fFanGroupId AS fFanGroup, fFanDesign FROM tFanGroups;

-- fFanType: 0 axial, 1 centrifugal, 2 tehc, 3 doorpak. fPoles: the motor's poles (0 for an EC fan).
-- The test curve (tFanCurves) and sound (tFanSound) of fFanTestId are at fTestSpeed.
CREATE TABLE tFanHeader (fFanGroupId TEXT, fSKU TEXT, fDescription TEXT, fFanSize INTEGER, fFanTestId TEXT,
  fFanType INTEGER, fEC INTEGER, fPoles INTEGER, fTestSpeed INTEGER, fMinSpeed INTEGER, fMaxSpeed INTEGER,
  fPitchAngle REAL, fWidth INTEGER, fHeight INTEGER, fConstruction TEXT);
CREATE TABLE tFanCurves (fFanTestId TEXT, fVolume REAL, fPressure REAL, fPower REAL);
-- fBand: 0 for 63 Hz up to 7 for 8 kHz; fSWL: sound power level in dB.
CREATE TABLE tFanSound (fFanTestId TEXT, fBand INTEGER, fSWL REAL);

CREATE TABLE tMotors (fBrand TEXT, fFrame TEXT, fRating REAL, fPoles INTEGER, fSpeed INTEGER, fEfficiency REAL,
  fEC INTEGER, fShaft INTEGER);
CREATE VIEW vMotorBrands AS SELECT DISTINCT fBrand FROM tMotors ORDER BY fBrand;

-- A class holds a group's fans from fMinSize to fMaxSize; its style's limits (tLimits) are per fan test.
-- fMaxSpeed or fMaxPower -1: no limit. fDrive NULL: any drive.
CREATE TABLE tClasses (COMPILE TEXT, fFanGroup TEXT, fFanGroupId TEXT, fMinSize INTEGER, fMaxSize INTEGER,
  fFanStyle TEXT, fFanClass TEXT, nConstruction TEXT, fStandard INTEGER, fDrive TEXT);
CREATE TABLE tLimits (fFanStyle TEXT, fFanTestId TEXT, fFanWeight REAL, fMaxSpeed INTEGER, fMaxPower REAL,
  fMinTemperature INTEGER, fMaxTemperature INTEGER, fMinSpeed INTEGER);

CREATE TABLE tLexicon (fWordKey INTEGER, fCountryKey INTEGER, fWord TEXT);
CREATE TABLE tLexiconLabels (fWordKey INTEGER, fDesktopLabel TEXT);

-- Belt drives: standard pulleys and belts of each section, and each section's belt rating
-- (power per belt = (fMaxTension - fMassPerMetre × v²) × v, v the belt speed).
CREATE TABLE tPulleys (fSection TEXT, fPitchDiameter INTEGER);
CREATE TABLE tBelts (fSection TEXT, fLength INTEGER);
CREATE TABLE tBeltSections (fSection TEXT, fMaxTension REAL, fMassPerMetre REAL);

INSERT INTO tFanGroups VALUES ('AXL', 'AX'), ('CBD', 'BC'), ('CEC', 'EC');

INSERT INTO tFanHeader VALUES
('CBD', 'CBD-315-4', 'CBD 315 backward-curved centrifugal', 315, 'CBD315', 1, 0, 4, 1450, 400, 2800, 0, 450, 450, 'Galvanised'),
('CBD', 'CBD-400-4', 'CBD 400 backward-curved centrifugal', 400, 'CBD400', 1, 0, 4, 1450, 400, 2200, 0, 560, 560, 'Galvanised'),
('CBD', 'CBD-500-4', 'CBD 500 backward-curved centrifugal', 500, 'CBD500', 1, 0, 4, 1450, 300, 1800, 0, 700, 700, 'Galvanised'),
('CEC', 'CEC-310-EC', 'CEC 310 EC plug fan', 310, 'CEC310', 2, 1, 0, 3000, 600, 3000, 0, 500, 500, 'Galvanised'),
('CEC', 'CEC-450-EC', 'CEC 450 EC plug fan', 450, 'CEC450', 2, 1, 0, 2200, 600, 2200, 0, 720, 720, 'Galvanised'),
('AXL', 'AXL-630-4', 'AXL 630 axial %PA', 630, 'AXL630', 0, 0, 4, 1450, 700, 1450, 28, 700, 700, 'Galvanised');

INSERT INTO tFanCurves VALUES
('CBD315', 0, 483.7, 0.136),
('CBD315', 0.147, 496.1, 0.182),
('CBD315', 0.293, 489.9, 0.236),
('CBD315', 0.44, 458.9, 0.288),
('CBD315', 0.586, 403.1, 0.327),
('CBD315', 0.733, 316.3, 0.348),
('CBD315', 0.879, 186, 0.342),
('CBD315', 1.026, 0, 0.303),
('CBD400', 0, 780, 0.45),
('CBD400', 0.3, 800, 0.6),
('CBD400', 0.6, 790, 0.78),
('CBD400', 0.9, 740, 0.95),
('CBD400', 1.2, 650, 1.08),
('CBD400', 1.5, 510, 1.15),
('CBD400', 1.8, 300, 1.13),
('CBD400', 2.1, 0, 1),
('CBD500', 0, 1218.8, 1.373),
('CBD500', 0.586, 1250, 1.831),
('CBD500', 1.172, 1234.4, 2.38),
('CBD500', 1.758, 1156.2, 2.899),
('CBD500', 2.344, 1015.6, 3.296),
('CBD500', 2.93, 796.9, 3.51),
('CBD500', 3.516, 468.8, 3.448),
('CBD500', 4.102, 0, 3.052),
('CEC310', 0, 900, 0.35),
('CEC310', 0.2, 920, 0.45),
('CEC310', 0.4, 880, 0.58),
('CEC310', 0.6, 780, 0.7),
('CEC310', 0.8, 600, 0.78),
('CEC310', 1, 330, 0.8),
('CEC310', 1.15, 0, 0.75),
('CEC450', 0, 1000, 0.9),
('CEC450', 0.5, 1030, 1.3),
('CEC450', 1, 980, 1.75),
('CEC450', 1.5, 840, 2.15),
('CEC450', 2, 600, 2.4),
('CEC450', 2.5, 260, 2.45),
('CEC450', 2.8, 0, 2.3),
('AXL630', 0, 450, 1.2),
('AXL630', 1, 420, 1.5),
('AXL630', 2, 400, 1.8),
('AXL630', 3, 360, 2),
('AXL630', 4, 280, 2.1),
('AXL630', 5, 160, 2),
('AXL630', 6, 0, 1.8);

INSERT INTO tFanSound VALUES
('CBD315', 0, 75), ('CBD315', 1, 77), ('CBD315', 2, 79), ('CBD315', 3, 78), ('CBD315', 4, 76), ('CBD315', 5, 73), ('CBD315', 6, 69), ('CBD315', 7, 63),
('CBD400', 0, 78), ('CBD400', 1, 80), ('CBD400', 2, 82), ('CBD400', 3, 81), ('CBD400', 4, 79), ('CBD400', 5, 76), ('CBD400', 6, 72), ('CBD400', 7, 66),
('CBD500', 0, 81), ('CBD500', 1, 83), ('CBD500', 2, 85), ('CBD500', 3, 84), ('CBD500', 4, 82), ('CBD500', 5, 79), ('CBD500', 6, 75), ('CBD500', 7, 69),
('CEC310', 0, 73), ('CEC310', 1, 75), ('CEC310', 2, 77), ('CEC310', 3, 76), ('CEC310', 4, 74), ('CEC310', 5, 71), ('CEC310', 6, 67), ('CEC310', 7, 61),
('CEC450', 0, 79), ('CEC450', 1, 81), ('CEC450', 2, 83), ('CEC450', 3, 82), ('CEC450', 4, 80), ('CEC450', 5, 77), ('CEC450', 6, 73), ('CEC450', 7, 67),
('AXL630', 0, 84), ('AXL630', 1, 86), ('AXL630', 2, 88), ('AXL630', 3, 87), ('AXL630', 4, 85), ('AXL630', 5, 82), ('AXL630', 6, 78), ('AXL630', 7, 72);

INSERT INTO tMotors VALUES
('Generic', '71', 0.37, 4, 1370, 0.70, 0, 14), ('Generic', '80', 0.55, 4, 1390, 0.73, 0, 19),
('Generic', '80', 0.75, 4, 1395, 0.79, 0, 19), ('Generic', '90S', 1.1, 4, 1420, 0.81, 0, 24),
('Generic', '90L', 1.5, 4, 1420, 0.83, 0, 24), ('Generic', '100L', 2.2, 4, 1430, 0.85, 0, 28),
('Generic', '100L', 3, 4, 1430, 0.86, 0, 28), ('Generic', '112M', 4, 4, 1440, 0.87, 0, 28),
('Generic', '132S', 5.5, 4, 1455, 0.88, 0, 38), ('Generic', '132M', 7.5, 4, 1455, 0.89, 0, 38),
('Generic', '160M', 11, 4, 1465, 0.90, 0, 42),
('Generic', '80', 0.75, 2, 2840, 0.78, 0, 19), ('Generic', '90S', 1.5, 2, 2880, 0.82, 0, 24),
('Generic', '100L', 3, 2, 2890, 0.85, 0, 28), ('Generic', '132S', 5.5, 2, 2900, 0.87, 0, 38),
('Generic', '90S', 0.75, 6, 920, 0.72, 0, 24), ('Generic', '100L', 1.5, 6, 940, 0.78, 0, 28),
('Generic', '132S', 3, 6, 960, 0.83, 0, 38),
('Generic', '100L', 0.75, 8, 700, 0.70, 0, 28), ('Generic', '112M', 1.5, 8, 705, 0.76, 0, 28),
('Generic', 'EC-084', 0.5, 0, 3000, 0.88, 1, 14), ('Generic', 'EC-112', 1, 0, 3000, 0.90, 1, 19),
('Generic', 'EC-150', 2, 0, 2400, 0.91, 1, 24),
('Premium', '90S', 1.1, 4, 1440, 0.86, 0, 24), ('Premium', '100L', 2.2, 4, 1450, 0.89, 0, 28),
('Premium', '112M', 4, 4, 1460, 0.91, 0, 28);

INSERT INTO tClasses VALUES
('CBD-A-I', 'CBD', 'CBD', 300, 560, 'A', 'I', 'Galvanised', 1, NULL),
('CBD-B-II', 'CBD', 'CBD', 300, 560, 'B', 'II', 'Galvanised', 1, NULL),
('CEC-A-I', 'CEC', 'CEC', 300, 500, 'A', 'I', 'Galvanised', 1, NULL);
INSERT INTO tLimits VALUES
('A', 'CBD315', 18, 2200, -1, -20, 60, 400), ('B', 'CBD315', 18, 2600, -1, -20, 80, 400),
('A', 'CBD400', 27, 1600, -1, -20, 60, 400), ('B', 'CBD400', 27, 2200, -1, -20, 80, 400),
('A', 'CBD500', 41, 1200, -1, -20, 60, 300), ('B', 'CBD500', 41, 1800, -1, -20, 80, 300),
('A', 'CEC310', 9, 3000, 1.0, -25, 60, NULL), ('A', 'CEC450', 19, 2200, 2.5, -25, 60, NULL);

INSERT INTO tLexicon VALUES (1, 44, 'Volume'), (2, 44, 'Pressure'), (3, 44, 'Power'),
  (1, 49, 'Volumenstrom'), (2, 49, 'Druck'), (3, 49, 'Leistung');
INSERT INTO tLexiconLabels VALUES (1, 'lblVolume'), (2, 'lblPressure'), (3, 'lblPower');

INSERT INTO tPulleys VALUES
('SPZ', 63), ('SPZ', 71), ('SPZ', 80), ('SPZ', 90), ('SPZ', 100), ('SPZ', 112), ('SPZ', 125), ('SPZ', 140),
('SPZ', 160), ('SPZ', 180), ('SPZ', 200), ('SPZ', 224), ('SPZ', 250), ('SPZ', 280), ('SPZ', 315),
('SPA', 90), ('SPA', 100), ('SPA', 112), ('SPA', 125), ('SPA', 140), ('SPA', 160), ('SPA', 180), ('SPA', 200),
('SPA', 224), ('SPA', 250), ('SPA', 280), ('SPA', 315), ('SPA', 355), ('SPA', 400),
('SPB', 140), ('SPB', 160), ('SPB', 180), ('SPB', 200), ('SPB', 224), ('SPB', 250), ('SPB', 280), ('SPB', 315),
('SPB', 355), ('SPB', 400), ('SPB', 450), ('SPB', 500),
('SPC', 224), ('SPC', 250), ('SPC', 280), ('SPC', 315), ('SPC', 355), ('SPC', 400), ('SPC', 450), ('SPC', 500),
('SPC', 560), ('SPC', 630);
INSERT INTO tBelts VALUES
('SPZ', 800), ('SPZ', 900), ('SPZ', 1000), ('SPZ', 1120), ('SPZ', 1250), ('SPZ', 1400), ('SPZ', 1600), ('SPZ', 1800),
('SPZ', 2000),
('SPA', 1000), ('SPA', 1120), ('SPA', 1250), ('SPA', 1400), ('SPA', 1600), ('SPA', 1800), ('SPA', 2000), ('SPA', 2240),
('SPA', 2500), ('SPA', 2800), ('SPA', 3150),
('SPB', 1250), ('SPB', 1400), ('SPB', 1600), ('SPB', 1800), ('SPB', 2000), ('SPB', 2240), ('SPB', 2500), ('SPB', 2800),
('SPB', 3150), ('SPB', 3550), ('SPB', 4000),
('SPC', 2000), ('SPC', 2240), ('SPC', 2500), ('SPC', 2800), ('SPC', 3150), ('SPC', 3550), ('SPC', 4000), ('SPC', 4500),
('SPC', 5000);
INSERT INTO tBeltSections VALUES ('SPZ', 250, 0.074), ('SPA', 400, 0.12), ('SPB', 700, 0.195), ('SPC', 1200, 0.37);
