-- Stand-in for the calculation engine maker's reference database (iSBEM_v<version>.mdb, an
-- Access/Jet file that is not in the repository): the tables and columns the program's queries
-- name, with a few plausible rows of our own per table. Built into a SQLite file by
-- iSBEMDatabase.targets. Text compares without regard to case (COLLATE NOCASE) as in Jet; INT
-- columns read as Int32, BOOLEAN as Boolean. IDs that the code hard-codes are kept: HVAC system
-- types (clsHVACType.eHVACTypeID), heat sources (CHP = 16), chiller system type 6, heat-recovery
-- systems 1-7, the five type-of-analysis names and the region flags of [AS].
-- LinkedTables lists the tables that count as linked, with their link source (ADOX stand-in).

CREATE TABLE LinkedTables (TableName TEXT PRIMARY KEY COLLATE NOCASE, LinkDatasource TEXT);

-- Project settings, type of analysis, weather, stage -------------------------------------
CREATE TABLE BR_EPBD (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, INF_DEF REAL);
INSERT INTO BR_EPBD VALUES
 (1, 'England Building Regulations Part L 2013', 10),
 (2, 'EPC England', 15),
 (3, 'EPC Wales', 15),
 (4, 'Building Bye-laws Jersey Part 11', 10),
 (5, 'Wales Building Regulations Part L 2014', 10);

CREATE TABLE AllLocations (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, SBEM_COD TEXT COLLATE NOCASE);
INSERT INTO AllLocations VALUES
 (1, 'London', 'LON'), (2, 'Manchester', 'MAN'), (3, 'Birmingham', 'BIR'), (4, 'Plymouth', 'PLY'),
 (5, 'Cardiff', 'CAR'), (6, 'Swansea', 'SWA'), (7, 'Jersey', 'JER');

CREATE TABLE BR_EPBD_Weather (BR_EPBD INT, Weather INT);
INSERT INTO BR_EPBD_Weather VALUES
 (1, 1), (1, 2), (1, 3), (1, 4), (2, 1), (2, 2), (2, 3), (2, 4),
 (3, 5), (3, 6), (4, 7), (5, 5), (5, 6);

CREATE TABLE building_regulation_stage (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO building_regulation_stage VALUES (1, 'As designed'), (2, 'As built');

CREATE TABLE BR_EPBD_STAGE (BR_EPBD INT, STAGE INT);
INSERT INTO BR_EPBD_STAGE VALUES (1, 1), (1, 2), (2, 2), (3, 2), (4, 1), (4, 2), (5, 1), (5, 2);

CREATE TABLE BR_EPBD_Light_Case (ID INT PRIMARY KEY, BR_EPBD INT, COD TEXT COLLATE NOCASE);
INSERT INTO BR_EPBD_Light_Case VALUES (1, 1, 'Lighting efficacy'), (2, 5, 'Lighting efficacy');

CREATE TABLE [AS] (ID INT PRIMARY KEY, AS_name TEXT COLLATE NOCASE, AS_SECURITY_DEF INT,
 EN_W BOOLEAN, RoI BOOLEAN, NI BOOLEAN, Scotland BOOLEAN);
INSERT INTO [AS] VALUES
 (1, 'Not accredited', 1, 1, 1, 1, 1),
 (2, 'Energy Assessors Register North', 2, 1, 0, 1, 0),
 (3, 'Building Energy Accreditation South', 1, 1, 0, 0, 0),
 (4, 'Island Energy Assessors', 2, 0, 1, 0, 0),
 (5, 'Highland Energy Assessors', 2, 0, 0, 0, 1);

CREATE TABLE RoI_County (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO RoI_County VALUES (1, 'Carlow'), (2, 'Cork'), (3, 'Dublin'), (4, 'Galway');
CREATE TABLE project_complexity (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_complexity VALUES (1, 'Level 3'), (2, 'Level 4'), (3, 'Level 5');
CREATE TABLE project_related_party_disclosure (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_related_party_disclosure VALUES
 (0, '<Choose one of the following options>'),
 (1, 'No related party'), (2, 'Relative of homeowner or of occupier of the property'),
 (3, 'Financial interest in the property'), (4, 'Not related to the owner');
CREATE TABLE project_transaction_type (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_transaction_type VALUES
 (0, '<Choose one of the following options>'),
 (1, 'Mandatory issue (Marketed sale)'), (2, 'Mandatory issue (Non-marketed sale)'),
 (3, 'Mandatory issue (Property on construction)'), (4, 'Mandatory issue (Property to let)'),
 (5, 'Voluntary re-issue'), (6, 'None of the above');
CREATE TABLE [project_power-factor] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [project_power-factor] VALUES (1, '<0.9'), (2, '0.9-0.95'), (3, '>0.95');
CREATE TABLE BR_S6_BTYPE (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO BR_S6_BTYPE VALUES (1, 'Heated'), (2, 'Heated and mechanically ventilated'), (3, 'Air-conditioned');
CREATE TABLE project_assessor_qualifications (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_assessor_qualifications VALUES (1, 'NOS3'), (2, 'NOS4'), (3, 'NOS5');
CREATE TABLE BR_NCM_KEYS (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO BR_NCM_KEYS VALUES (1, 'KEY-A'), (2, 'KEY-B');
CREATE TABLE project_restricted_xml_access (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_restricted_xml_access VALUES (1, 'No restriction'), (2, 'Restricted');
CREATE TABLE project_renewable_main (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO project_renewable_main VALUES (1, 'None'), (2, 'Solar thermal'), (3, 'Photovoltaics'), (4, 'Wind');
CREATE TABLE [project_modular-portable] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [project_modular-portable] VALUES (1, 'Not applicable'), (2, 'Manufactured before 2010'), (3, 'Manufactured 2010 onwards');
CREATE TABLE q_project_aircon_aprox (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO q_project_aircon_aprox VALUES (1, 'Less than 12 kW'), (2, '12 kW to 250 kW'), (3, 'More than 250 kW');
CREATE TABLE q_project_aircon_inspection (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO q_project_aircon_inspection VALUES (1, 'No'), (2, 'Yes');

-- Building type, activities, zones ---------------------------------------------------------
CREATE TABLE activity_sbem_L (BUILDING_TYPE_COD TEXT COLLATE NOCASE, ACTIVITY_COD TEXT COLLATE NOCASE,
 ACTIVITY INT, DISP_LIGHT BOOLEAN, LIGHTING_LUX REAL, HEPA_DEF BOOLEAN, BR_LIGHT_CHECK BOOLEAN);
INSERT INTO activity_sbem_L VALUES
 ('B1 Offices and Workshop businesses', 'Cupboard', 1000, 0, 50, 0, 0),
 ('B1 Offices and Workshop businesses', 'Circulation area (corridors and stairways)', 1001, 0, 100, 0, 1),
 ('B1 Offices and Workshop businesses', 'Toilet', 1002, 0, 100, 0, 1),
 ('B1 Offices and Workshop businesses', 'Reception', 1003, 1, 200, 0, 1),
 ('B1 Offices and Workshop businesses', 'Generic Office Area', 1005, 0, 400, 0, 1),
 ('B1 Offices and Workshop businesses', 'Workshop - small scale', 1010, 0, 300, 0, 1),
 ('A1/A2 Retail and Financial/Professional services', 'Toilet', 1077, 0, 100, 0, 1),
 ('A1/A2 Retail and Financial/Professional services', 'Small Shop Unit Sales area - general', 1071, 1, 500, 0, 1),
 ('A1/A2 Retail and Financial/Professional services', 'Small Shop Unit Sales area - chilled', 1072, 1, 500, 0, 1),
 ('A1/A2 Retail and Financial/Professional services', 'Display window', 1297, 1, 600, 0, 0),
 ('D1 Non-residential Institutions - Education', 'Teaching Areas', 1222, 0, 300, 0, 1),
 ('D1 Non-residential Institutions - Education', 'Laboratory', 1215, 0, 500, 1, 1),
 ('D1 Non-residential Institutions - Education', 'Toilet', 1220, 0, 100, 0, 1);

CREATE TABLE q_wall_type (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO q_wall_type VALUES (1, 'Exterior'), (2, 'Conditioned adjoining space'),
 (3, 'Unconditioned adjoining space'), (4, 'Underground'), (5, 'Same space');

CREATE TABLE q_zone_light_type (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, [ORDER] INT);
INSERT INTO q_zone_light_type VALUES
 (1, 'T8 Fluorescent - halophosphate - low frequency ballast', 2),
 (2, 'T8 Fluorescent - triphosphor-coated - high frequency ballast', 3),
 (3, 'T5 Fluorescent - triphosphor-coated - high frequency ballast', 4),
 (4, 'Compact fluorescent', 5), (5, 'LED', 1), (6, 'Tungsten or halogen (withdrawn)', 0), (7, 'Metal halide', NULL);
CREATE TABLE q_zone_light_occ_sens_t (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO q_zone_light_occ_sens_t VALUES (1, 'Manual on/off'), (2, 'Auto on/dimmed'), (3, 'Auto on/auto off'), (4, 'Manual on/auto off');
CREATE TABLE q_zone_light_time_switch (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO q_zone_light_time_switch VALUES (1, 'None'), (2, 'Central time switching'), (3, 'Local time switching');
CREATE TABLE [zone_f-ctrl-vent-dem] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, NAT BOOLEAN, MECH BOOLEAN);
INSERT INTO [zone_f-ctrl-vent-dem] VALUES (1, 'No demand-controlled ventilation', 1, 1),
 (2, 'Demand control based on occupancy density', 0, 1), (3, 'Demand control based on gas sensors', 1, 1);
CREATE TABLE [zone_f-ctrl-vent-dem-air-flow-regulation] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [zone_f-ctrl-vent-dem-air-flow-regulation] VALUES (1, 'Damper control'), (2, 'Speed control');
CREATE TABLE [zone_vent-mech-exh-ncm] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [zone_vent-mech-exh-ncm] VALUES (1, 'Fan within zone'), (2, 'Fan remote from zone'), (3, 'Fan remote from zone with grease filter');
CREATE TABLE [zone_heat-rec-system] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [zone_heat-rec-system] VALUES (1, 'No heat recovery'), (2, 'Plate heat exchanger (Recuperator)'),
 (3, 'Two-elements-system'), (4, 'Loading cold with air-conditioning'), (5, 'Heat-pipes'), (6, 'Thermal wheel'), (7, 'Run around coil');

-- Constructions and glazing (TYPE-ENV: wall 1, roof 2, floor/ceiling 3, door 4) -----------
CREATE TABLE AllConstructionsByCategory ([TYPE-ENV] INT, Category TEXT COLLATE NOCASE, CONSTRUCTION TEXT COLLATE NOCASE,
 U_VALUE REAL, CM1 REAL, CM2 REAL, [METAL-CLADDING] BOOLEAN);
INSERT INTO AllConstructionsByCategory VALUES
 (1, 'Masonry', 'Brick cavity wall, filled', 0.45, 150, 60, 0),
 (1, 'Masonry', 'Solid brick wall, uninsulated', 2.1, 170, 100, 0),
 (1, 'Framed', 'Steel frame with insulated metal cladding', 0.35, 10, 10, 1),
 (2, 'Pitched', 'Tiled pitched roof, insulated at ceiling', 0.25, 10, 10, 0),
 (2, 'Flat', 'Concrete flat roof, insulated', 0.3, 170, 80, 0),
 (3, 'Ground floor', 'Concrete slab, insulated', 0.25, 170, 80, 0),
 (3, 'Internal floor', 'Timber joist floor', 1.4, 20, 20, 0),
 (4, 'Doors', 'Solid timber door', 3.0, 10, 10, 0),
 (4, 'Doors', 'Insulated steel door', 1.8, 10, 10, 1);

CREATE TABLE ConstBySectorDateWall (Sector TEXT COLLATE NOCASE, Date TEXT COLLATE NOCASE, GD TEXT COLLATE NOCASE,
 U_VALUE REAL, CM1 REAL, CM2 REAL, [METAL-CLADDING] BOOLEAN);
INSERT INTO ConstBySectorDateWall VALUES
 ('England and Wales', 'Before 1966', 'Solid brick', 2.0, 170, 100, 0),
 ('England and Wales', 'Before 1966', 'Cavity, unfilled', 1.5, 150, 60, 0),
 ('England and Wales', '1966 onwards', 'Cavity, filled', 0.6, 150, 60, 0),
 ('England and Wales', '1966 onwards', 'Metal cladding', 0.7, 10, 10, 1),
 ('Jersey', 'Before 1966', 'Granite', 2.2, 200, 120, 0);
CREATE TABLE ConstBySectorDateRoof (Sector TEXT COLLATE NOCASE, Date TEXT COLLATE NOCASE, GD TEXT COLLATE NOCASE,
 U_VALUE REAL, CM1 REAL, CM2 REAL, [METAL-CLADDING] BOOLEAN);
INSERT INTO ConstBySectorDateRoof VALUES
 ('England and Wales', 'Before 1966', 'Pitched, uninsulated', 2.3, 10, 10, 0),
 ('England and Wales', '1966 onwards', 'Pitched, insulated', 0.4, 10, 10, 0),
 ('England and Wales', '1966 onwards', 'Metal deck', 0.5, 10, 10, 1),
 ('Jersey', 'Before 1966', 'Pitched, uninsulated', 2.3, 10, 10, 0);
CREATE TABLE ConstBySectorDateFloor (Sector TEXT COLLATE NOCASE, Date TEXT COLLATE NOCASE, GD TEXT COLLATE NOCASE,
 U_VALUE REAL, CM1 REAL, CM2 REAL);
INSERT INTO ConstBySectorDateFloor VALUES
 ('England and Wales', 'Before 1966', 'Solid ground floor', 0.9, 170, 80),
 ('England and Wales', '1966 onwards', 'Solid ground floor, insulated', 0.45, 170, 80),
 ('Jersey', 'Before 1966', 'Suspended timber floor', 1.1, 20, 20);
CREATE TABLE ConstBySectorDateDoor (Sector TEXT COLLATE NOCASE, Date TEXT COLLATE NOCASE, GD TEXT COLLATE NOCASE,
 U_VALUE REAL, CM1 REAL, CM2 REAL);
INSERT INTO ConstBySectorDateDoor VALUES
 ('England and Wales', 'Before 1966', 'Timber door', 3.0, 10, 10),
 ('England and Wales', '1966 onwards', 'Insulated door', 2.0, 10, 10),
 ('Jersey', 'Before 1966', 'Timber door', 3.0, 10, 10);

CREATE TABLE AllGlazingsByCategory (Glazing TEXT COLLATE NOCASE, U_VALUE REAL, TOT_SOL_TRANS REAL, LIG_SOL_TRANS REAL);
INSERT INTO AllGlazingsByCategory VALUES
 ('Single glazing, clear', 5.6, 0.85, 0.9), ('Double glazing, clear', 2.8, 0.76, 0.82),
 ('Double glazing, low-e, argon filled', 1.4, 0.6, 0.76), ('Triple glazing, low-e', 0.8, 0.5, 0.7);
CREATE TABLE AllFrames (Frame TEXT COLLATE NOCASE, Material TEXT COLLATE NOCASE, U_VALUE REAL);
INSERT INTO AllFrames VALUES ('Casement', 'Wood', 1.8), ('Sliding sash', 'Wood', 2.0),
 ('Casement', 'PVC-U', 1.6), ('Curtain wall', 'Aluminium, thermally broken', 3.2), ('Casement', 'Aluminium, thermally broken', 3.4);
CREATE TABLE GlazbyDatePanesCoating (Date TEXT COLLATE NOCASE, Panes TEXT COLLATE NOCASE, Coating TEXT COLLATE NOCASE,
 U_VALUE REAL, TOT_SOL_TRANS REAL, LIG_SOL_TRANS REAL);
INSERT INTO GlazbyDatePanesCoating VALUES
 ('Before 2002', 'Single', 'No coating', 5.6, 0.85, 0.9),
 ('Before 2002', 'Double', 'No coating', 2.8, 0.76, 0.82),
 ('2002 onwards', 'Double', 'No coating', 2.7, 0.76, 0.82),
 ('2002 onwards', 'Double', 'Low-e coating', 1.8, 0.63, 0.78),
 ('2002 onwards', 'Triple', 'Low-e coating', 1.0, 0.5, 0.7);
CREATE TABLE FramesbyDateMaterial (Date TEXT COLLATE NOCASE, Material TEXT COLLATE NOCASE, U_VALUE REAL);
INSERT INTO FramesbyDateMaterial VALUES ('Before 2002', 'Wood', 2.0), ('Before 2002', 'Metal', 5.7),
 ('2002 onwards', 'Wood', 1.8), ('2002 onwards', 'PVC-U', 1.6), ('2002 onwards', 'Metal, thermally broken', 3.4);

CREATE TABLE door_type (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO door_type VALUES (1, 'Personnel door'), (2, 'Vehicle access and similar large door'), (3, 'High usage entrance door');
CREATE TABLE [window_colour-shading-device] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [window_colour-shading-device] VALUES (1, 'Light'), (2, 'Medium'), (3, 'Dark');
CREATE TABLE [window_position-shading-device] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [window_position-shading-device] VALUES (1, 'Internal'), (2, 'External'), (3, 'Between panes');
CREATE TABLE [window_translucency-shading-device] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [window_translucency-shading-device] VALUES (1, 'Opaque'), (2, 'Translucent');

-- HVAC -------------------------------------------------------------------------------------
-- CATEGORY 1 heating only, 2 heating and cooling; CATEGORY1 1 no cooling, 2 central cooling,
-- 3 local cooling; Variable_Speed_Pump 0 none, 1 LTHW only, 2 LTHW and chilled water.
CREATE TABLE [hvac-system_type] (ID INT PRIMARY KEY, [ORDER] INT, COD TEXT COLLATE NOCASE,
 CATEGORY TEXT COLLATE NOCASE, CATEGORY1 TEXT COLLATE NOCASE, MIXED_MODE BOOLEAN, Variable_Speed_Pump INT,
 tHSFPd REAL, tHSSeff REAL, tHSFPa REAL, tHSFPb REAL, tHDLa REAL, tHDLb REAL, tHEFFd REAL,
 tCSSEER REAL, tCEFFd REAL, tCSFPa REAL, tCSFPb REAL, tCDLa REAL, tCDLb REAL,
 tAEnergy REAL, tASFPa REAL, tASFPb REAL, tADLa REAL, tADLb REAL,
 HVAC_vent_text TEXT, HVAC_cool_text TEXT, HVAC_syst_adj TEXT, ZONE_vent_text TEXT, ZONE_vent_unflued_warning TEXT);
CREATE TABLE hvac_class (CLASS TEXT PRIMARY KEY, CATEGORY TEXT, CATEGORY1 TEXT, MIXED_MODE BOOLEAN, Variable_Speed_Pump INT,
 tHSFPd REAL, tHSSeff REAL, tCSSEER REAL, tCEFFd REAL, tAEnergy REAL, HVAC_vent_text TEXT, HVAC_cool_text TEXT, DUCTED BOOLEAN);
INSERT INTO hvac_class VALUES
 ('wet',    '1', '1', 0, 1, 0,   0.82, 0,   0,   0.6, 'No mechanical ventilation is assumed for this system.', '', 0),
 ('air',    '1', '1', 0, 0, 1.8, 0.8,  0,   0,   1.0, 'Ventilation is provided by the heating air distribution.', '', 1),
 ('local',  '1', '1', 0, 0, 0,   0.75, 0,   0,   0.2, 'No mechanical ventilation is assumed for this system.', '', 0),
 ('central','2', '2', 1, 2, 2.2, 0.82, 2.6, 2.6, 1.2, 'Mechanical ventilation through the central air handling unit.', 'Cooling from a central chiller.', 1),
 ('unit',   '2', '3', 1, 0, 0,   0.9,  2.8, 2.8, 0.4, 'No mechanical ventilation is assumed for this system.', 'Cooling from local refrigerant units.', 0);
CREATE TABLE hvac_type_list (ID INT PRIMARY KEY, [ORDER] INT, COD TEXT, CLASS TEXT);
INSERT INTO hvac_type_list VALUES
 (1, 1, 'Central heating using water: radiators', 'wet'),
 (2, 5, 'Central heating using air distribution', 'air'),
 (3, 6, 'Other local room heater - fanned', 'local'),
 (4, 14, 'Fan coil systems', 'central'),
 (5, 20, 'Constant volume system (fixed fresh air rate)', 'central'),
 (6, 21, 'Constant volume system (variable fresh air rate)', 'central'),
 (7, 16, 'Single-duct VAV', 'central'),
 (8, 27, 'Split or multi-split system', 'unit'),
 (9, 90, 'Split or multi-split system with ventilation', 'unit'),
 (10, 91, 'Variable refrigerant flow', 'unit'),
 (11, 24, 'Chilled ceilings or passive chilled beams and displacement ventilation', 'central'),
 (12, 25, 'Active chilled beams', 'central'),
 (13, 26, 'Water loop heat pump', 'central'),
 (14, 15, 'Induction system', 'central'),
 (15, 23, 'Dual duct (constant volume)', 'central'),
 (16, 22, 'Multizone (hot deck/cold deck)', 'central'),
 (17, 19, 'Terminal reheat (constant volume)', 'central'),
 (18, 92, 'embedded system', 'wet'),
 (23, 93, 'No Heating or Cooling', 'local'),
 (24, 2, 'Central heating using water: convectors', 'wet'),
 (25, 3, 'Central heating using water: floor heating', 'wet'),
 (26, 9, 'Unflued radiant heater', 'local'),
 (27, 10, 'Flued radiant heater', 'local'),
 (28, 11, 'Multiburner radiant heaters', 'local'),
 (29, 12, 'Flued forced-convection air heaters', 'air'),
 (30, 13, 'Unflued forced-convection air heaters', 'air'),
 (31, 17, 'Dual-duct VAV', 'central'),
 (32, 18, 'Indoor packaged cabinet (VAV)', 'central'),
 (33, 28, 'Single room cooling system', 'unit'),
 (34, 7, 'Other local room heater - unfanned', 'local');
-- The a/b pairs correct for the SFP and the duct + AHU leakage entered (clsHVACType): the heating
-- and cooling efficiencies and the auxiliary energy are multiplied by b + a * SFP; the efficiencies
-- are divided, the auxiliary energy multiplied, by b + a * leakage. Each b makes its factor 1 at the
-- type's default SFP (tHSFPd) and the default leakage 0.16 (0.1 + 0.06), so the .inp carries the
-- efficiency entered; fan heat raises the heating and lowers the cooling efficiency, a higher SFP
-- raises the auxiliary energy, and leakage of ducted systems lowers the efficiencies and raises the
-- fan energy. The system's default cooling SSEER (tCSSEER) equals its default generator SEER
-- (tCEFFd), as tHSSeff equals tHEFFd, so the SEER entered is not scaled either.
INSERT INTO [hvac-system_type]
 SELECT t.ID, t.[ORDER], t.COD, c.CATEGORY, c.CATEGORY1, c.MIXED_MODE, c.Variable_Speed_Pump,
  c.tHSFPd, c.tHSSeff, 0.02, 1 - 0.02 * c.tHSFPd, 0.5 * c.DUCTED, 1 - 0.08 * c.DUCTED, c.tHSSeff,
  c.tCSSEER, c.tCEFFd, -0.05, 1 + 0.05 * c.tHSFPd, 0.5 * c.DUCTED, 1 - 0.08 * c.DUCTED,
  c.tAEnergy, 0.3, 1 - 0.3 * c.tHSFPd, 1.0 * c.DUCTED, 1 - 0.16 * c.DUCTED,
  c.HVAC_vent_text, c.HVAC_cool_text, 'Default adjustments of the system type apply.',
  CASE c.CLASS WHEN 'central' THEN 'Zone ventilation is set by the central system.' ELSE 'Zone ventilation may be set per zone.' END,
  CASE WHEN t.ID IN (26, 30) THEN 'Unflued appliances need enough ventilation for their combustion products.' ELSE '' END
 FROM hvac_type_list t INNER JOIN hvac_class c ON t.CLASS = c.CLASS;

CREATE TABLE q_zone_ventilation (SYSTEM_TYPE INT, ZONAL BOOLEAN);
INSERT INTO q_zone_ventilation SELECT t.ID, t.CLASS <> 'central' FROM hvac_type_list t;
CREATE TABLE zone_fantu (SYSTEM_TYPE INT, TU BOOLEAN);
INSERT INTO zone_fantu SELECT t.ID, t.ID IN (4, 12, 14) FROM hvac_type_list t;

CREATE TABLE [hvac-system_heat-source] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, SUPPORTED BOOLEAN);
INSERT INTO [hvac-system_heat-source] VALUES
 (1, 'LTHW boiler', 1), (2, 'MTHW boiler', 1), (3, 'HTHW boiler', 1), (4, 'Steam boiler (hidden by now)', 0), (5, 'delete now', 0),
 (6, 'Air heater', 1), (7, 'Unflued gas warm air heater', 1), (8, 'Unitary radiant heater', 1), (9, 'Radiant heater', 1),
 (10, 'Unflued radiant heater', 1), (11, 'Direct or storage electric heater', 1), (12, 'Heat pump (gas/oil): air source', 1),
 (13, 'Heat pump (gas/oil): ground or water source', 1), (14, 'Room heater', 1), (15, 'District heating', 1), (16, 'CHP', 1),
 (22, 'Direct gas firing', 1), (23, 'Heat pump (electric): air source', 1), (24, 'Heat pump (electric): ground or water source', 1);
CREATE VIEW [q_hvac-system_heat-source] AS SELECT ID, COD FROM [hvac-system_heat-source] WHERE SUPPORTED = 1;

CREATE TABLE [q_hvac-system_fuel-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_hvac-system_fuel-type] VALUES (1, 'Natural Gas'), (2, 'LPG'), (3, 'Biogas'), (4, 'Oil'),
 (5, 'Coal'), (6, 'Biomass'), (7, 'Grid Supplied Electricity'), (8, 'Waste Heat'), (9, 'District Heating');
CREATE TABLE [q_hvac-system_heat-source_fuel-type] (HEAT_SOURCE INT, FUEL_TYPE INT);
INSERT INTO [q_hvac-system_heat-source_fuel-type] VALUES
 (1, 1), (1, 2), (1, 3), (1, 4), (1, 6), (2, 1), (2, 4), (3, 1), (3, 4), (6, 1), (6, 2), (6, 4), (7, 1), (7, 2),
 (8, 1), (8, 2), (9, 1), (9, 2), (10, 1), (10, 2), (11, 7), (12, 1), (12, 4), (13, 1), (13, 4), (14, 1), (14, 7),
 (15, 9), (15, 8), (16, 1), (16, 3), (22, 1), (23, 7), (24, 7);

CREATE TABLE [q_hvac-system_eca-list] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_hvac-system_eca-list] VALUES (1, 'Not in the ECA list'), (2, 'ECA list (after 2004)');
CREATE TABLE [pack-chiller_type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [pack-chiller_type] VALUES (1, 'Air cooled chiller'), (2, 'Water cooled chiller'), (3, 'Remote-condenser chiller');
CREATE VIEW [q_pack-chiller_type] AS SELECT ID, COD FROM [pack-chiller_type];
CREATE TABLE [q_pack-chiller_kw] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_pack-chiller_kw] VALUES (1, 'Up to 100 kW'), (2, '100 to 750 kW'), (3, 'Over 750 kW');
CREATE TABLE [q_hvac-system_pack-chiller-type_fuel-type] (ID INT PRIMARY KEY, PACK_CHILLER_TYPE INT, FUEL_TYPE INT, FUEL_TYPE_DEF BOOLEAN);
INSERT INTO [q_hvac-system_pack-chiller-type_fuel-type] VALUES
 (1, 1, 7, 1), (2, 2, 7, 1), (3, 2, 1, 0), (4, 3, 7, 1);

-- Heating efficiencies: one row per system type and heat source with no chiller, ECA or boiler
-- date; boilers also by ECA, and LTHW boilers of wet systems by boiler date (1 before 1998, 2 after).
CREATE TABLE [q_hvac-system_tHEFFd] (SYSTEM_TYPE INT, HEAT_SOURCE INT, ECA INT, PACK_CHILLER_TYPE INT,
 PACK_CHILLER_KW INT, BOILER_DATE INT, tHEFFd REAL);
CREATE TABLE hvac_heat_source_eff (HEAT_SOURCE INT, EFF REAL);
INSERT INTO hvac_heat_source_eff VALUES (1, 0.82), (2, 0.8), (3, 0.78), (6, 0.8), (7, 0.9), (8, 0.86), (9, 0.85),
 (10, 0.9), (11, 1.0), (12, 1.3), (13, 1.4), (14, 0.7), (15, 0.9), (16, 0.75), (22, 0.92), (23, 2.5), (24, 3.0);
CREATE TABLE hvac_class_heat_source (CLASS TEXT, SYSTEM_TYPE INT, HEAT_SOURCE INT);
INSERT INTO hvac_class_heat_source VALUES
 ('wet', NULL, 1), ('wet', NULL, 2), ('wet', NULL, 3), ('wet', NULL, 12), ('wet', NULL, 13), ('wet', NULL, 15),
 ('wet', NULL, 16), ('wet', NULL, 23), ('wet', NULL, 24),
 ('central', NULL, 1), ('central', NULL, 2), ('central', NULL, 3), ('central', NULL, 15), ('central', NULL, 16),
 ('central', NULL, 23), ('central', NULL, 24),
 ('unit', NULL, 23), ('unit', NULL, 11),
 (NULL, 2, 6), (NULL, 2, 22), (NULL, 2, 23), (NULL, 3, 11), (NULL, 3, 14), (NULL, 3, 23), (NULL, 34, 11), (NULL, 34, 14),
 (NULL, 23, 11), (NULL, 26, 10), (NULL, 27, 9), (NULL, 28, 8), (NULL, 29, 6), (NULL, 30, 7);
INSERT INTO [q_hvac-system_tHEFFd] (SYSTEM_TYPE, HEAT_SOURCE, tHEFFd)
 SELECT t.ID, m.HEAT_SOURCE, e.EFF FROM hvac_type_list t
  INNER JOIN hvac_class_heat_source m ON (m.CLASS = t.CLASS OR m.SYSTEM_TYPE = t.ID)
  INNER JOIN hvac_heat_source_eff e ON e.HEAT_SOURCE = m.HEAT_SOURCE
  WHERE t.ID NOT IN (9, 10, 18, 23) OR m.SYSTEM_TYPE = t.ID;
INSERT INTO [q_hvac-system_tHEFFd] (SYSTEM_TYPE, HEAT_SOURCE, ECA, BOILER_DATE, tHEFFd)
 SELECT h.SYSTEM_TYPE, h.HEAT_SOURCE, 1, 1, h.tHEFFd - 0.1 FROM [q_hvac-system_tHEFFd] h
  WHERE h.HEAT_SOURCE = 1 AND h.SYSTEM_TYPE IN (1, 24, 25);
INSERT INTO [q_hvac-system_tHEFFd] (SYSTEM_TYPE, HEAT_SOURCE, ECA, BOILER_DATE, tHEFFd)
 SELECT h.SYSTEM_TYPE, h.HEAT_SOURCE, 1, 2, h.tHEFFd FROM [q_hvac-system_tHEFFd] h
  WHERE h.HEAT_SOURCE = 1 AND h.SYSTEM_TYPE IN (1, 24, 25) AND h.ECA IS NULL;
INSERT INTO [q_hvac-system_tHEFFd] (SYSTEM_TYPE, HEAT_SOURCE, ECA, tHEFFd)
 SELECT h.SYSTEM_TYPE, h.HEAT_SOURCE, x.ID, h.tHEFFd + 0.05 * (x.ID - 1) FROM [q_hvac-system_tHEFFd] h, [q_hvac-system_eca-list] x
  WHERE h.HEAT_SOURCE IN (1, 2, 3) AND h.ECA IS NULL;

-- Cooling efficiencies: per cooling system type with no chiller and no ECA, and by ECA; central
-- systems and the offered unit systems (split, single room) also by chiller type and size.
CREATE TABLE [q_hvac-system_tCEFFd] (SYSTEM_TYPE INT, ECA INT, PACK_CHILLER_TYPE INT, PACK_CHILLER_KW INT,
 tCEFFd REAL, AUX_ENERGY_COR REAL);
CREATE TABLE hvac_option (ID INT);
INSERT INTO hvac_option VALUES (NULL), (1), (2);
INSERT INTO [q_hvac-system_tCEFFd]
 SELECT s.ID, x.ID, NULL, NULL, s.tCEFFd + 0.2 * IFNULL(x.ID - 1, 0), 1.0
  FROM [hvac-system_type] s, hvac_option x WHERE s.CATEGORY = '2' AND s.ID NOT IN (9, 10);
INSERT INTO [q_hvac-system_tCEFFd]
 SELECT s.ID, x.ID, p.ID, k.ID, 2.2 + 0.4 * p.ID + 0.1 * k.ID + 0.2 * IFNULL(x.ID - 1, 0), 1.0 + 0.05 * k.ID
  FROM [hvac-system_type] s, hvac_option x, [pack-chiller_type] p, [q_pack-chiller_kw] k WHERE s.CATEGORY1 IN ('2', '3') AND s.ID NOT IN (9, 10);

CREATE TABLE [q_hvac-system_heat-recovery] (SYSTEM_TYPE INT, HEAT_REC_SYSTEM INT);
INSERT INTO [q_hvac-system_heat-recovery]
 SELECT t.ID, r.ID FROM hvac_type_list t, [zone_heat-rec-system] r WHERE t.CLASS IN ('central', 'air');

CREATE TABLE [hvac-system_duct-leakage] (COD TEXT COLLATE NOCASE, tDLd REAL);
INSERT INTO [hvac-system_duct-leakage] VALUES ('Not tested', 0.1), ('Tested but not achieving Class A', 0.1),
 ('Class A compliant', 0.06), ('Class B compliant', 0.03), ('Class C compliant', 0.015);
CREATE TABLE [hvac-system_AHU-leakage] (COD TEXT COLLATE NOCASE, tDLd REAL);
INSERT INTO [hvac-system_AHU-leakage] VALUES ('Class Worse than L3', 0.06), ('Class L3', 0.04), ('Class L2', 0.025), ('Class L1', 0.015);
CREATE TABLE [hvac-system_radiant-eff] (SYSTEM_TYPE INT, ECA INT, RADIANT_EFF REAL);
INSERT INTO [hvac-system_radiant-eff] VALUES (26, 1, 0.6), (26, 2, 0.65), (27, 1, 0.55), (27, 2, 0.6), (28, 1, 0.6), (28, 2, 0.65);
CREATE TABLE [hvac-system_variable-speed-pump-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [hvac-system_variable-speed-pump-type] VALUES (1, 'With differential sensor across pump'),
 (2, 'With differential sensor in system'), (3, 'Multiple pressure sensors');

-- Hot water, solar, renewables, CHP, transpired solar collectors ----------------------------
CREATE TABLE [dhw-generator_heat-gen-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, CHECK_POST98 BOOLEAN, tEFF REAL, tEFF98 REAL);
INSERT INTO [dhw-generator_heat-gen-type] VALUES
 (1, 'Dedicated hot water boiler', 1, 0.8, 0.7), (2, 'Direct (or off-peak) electricity', 0, 1.0, 1.0),
 (3, 'Stand-alone water heater', 0, 0.75, 0.75), (4, 'Instantaneous hot water only', 0, 0.85, 0.85),
 (5, 'Heat pump', 0, 2.5, 2.5);
CREATE VIEW [q_dhw-generator_heat-gen-type] AS SELECT ID, COD FROM [dhw-generator_heat-gen-type];
CREATE TABLE [q_dhw-generator_heat-gen-type_fuel-type] (HEAT_GEN_TYPE INT, FUEL_TYPE INT);
INSERT INTO [q_dhw-generator_heat-gen-type_fuel-type] VALUES (1, 1), (1, 2), (1, 4), (1, 6), (2, 7), (3, 1), (3, 2), (4, 1), (4, 7), (5, 7);
CREATE TABLE [dhw-generator_store-insulat-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [dhw-generator_store-insulat-type] VALUES (1, 'Uninsulated'), (2, 'Factory insulated'), (3, 'Loose jacket'), (4, 'Spray foam');
CREATE TABLE [ses_col-parameters] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [ses_col-parameters] VALUES (1, 'Unglazed'), (2, 'Flat Panel'), (3, 'Evacuated tube');
CREATE TABLE [ses_ses-pre-heat-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [ses_ses-pre-heat-type] VALUES (1, 'Separate solar cylinder'), (2, 'Combined cylinder');
CREATE TABLE [ses_ses-circ-sys] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [ses_ses-circ-sys] VALUES (1, 'thermosiphon system'), (2, 'forced circulation system with PV'), (3, 'forced circulation system with no PV');
CREATE TABLE [q_ses_ses-orientation] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_ses_ses-orientation] VALUES (1, 'North'), (2, 'North-East'), (3, 'East'), (4, 'South-East'), (5, 'South'), (6, 'South-West'), (7, 'West'), (8, 'North-West'), (9, 'Horizontal');
CREATE TABLE [q_ses_ses-inclination] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_ses_ses-inclination] VALUES (1, '0'), (2, '15'), (3, '30'), (4, '45'), (5, '60'), (6, '75'), (7, '90');
CREATE TABLE [q_pvs_watt-peak-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_pvs_watt-peak-type] VALUES (1, 'Monocrystalline silicon'), (2, 'Polycrystalline silicon'), (3, 'Thin film');
CREATE TABLE [q_pvs_overshade-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_pvs_overshade-type] VALUES (1, 'None or very little (<20%)'), (2, 'Modest (20-60%)'),
 (3, 'Significant (60-80%)'), (4, 'Heavy (>80%)');
CREATE TABLE [q_pvs_vent-strategy] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_pvs_vent-strategy] VALUES (1, 'Unventilated modules'), (2, 'Moderately ventilated modules'), (3, 'Strongly ventilated modules');
CREATE TABLE [q_wind-generator_terrain-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_wind-generator_terrain-type] VALUES (1, 'Open flat country'), (2, 'Farm land with boundary hedges'), (3, 'Suburban'), (4, 'Urban');
CREATE TABLE [q_chp-generator_fuel-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [q_chp-generator_fuel-type] VALUES (1, 'Natural Gas'), (2, 'Biogas'), (3, 'Biomass');
CREATE TABLE tsc_type (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, FLOW REAL);
INSERT INTO tsc_type VALUES (1, 'Standard operation', 40), (2, 'Pre-heat for ventilation only', 30);
CREATE TABLE [tsc_collector-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [tsc_collector-type] VALUES (1, 'Transpired'), (2, 'Glazed');
CREATE TABLE tsc_absortivity (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO tsc_absortivity VALUES (1, 'Good'), (2, 'Average'), (3, 'Poor');
CREATE TABLE [tsc_control-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [tsc_control-type] VALUES (1, 'Only manual'), (2, 'Thermostatic'), (3, 'Thermostatic and time control');
CREATE TABLE [tsc_operation-type] (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE);
INSERT INTO [tsc_operation-type] VALUES (1, 'Standard operation'), (2, 'Night cooling');

-- Recommendations ([OBJECT]: 1 building, 2 HVAC, 3 hot water) -------------------------------
CREATE TABLE rec_category (ID INT PRIMARY KEY, COD TEXT COLLATE NOCASE, BUILDING BOOLEAN, HVAC BOOLEAN, DHW BOOLEAN);
INSERT INTO rec_category VALUES (1, 'ENVELOPE', 1, 0, 0), (2, 'HEATING', 0, 1, 0), (3, 'HOT-WATER', 0, 0, 1), (4, 'LIGHTING', 1, 0, 0), (5, 'COOLING', 0, 1, 0);
CREATE TABLE [REC-NCM] (CODE TEXT COLLATE NOCASE, [TEXT] TEXT, COMMENT TEXT, ENERGY_IMPACT TEXT, CO2_IMPACT TEXT,
 PAY_BACK TEXT, CO2_SAVE_POUND TEXT, PAY_BACK_NUM REAL, [OBJECT] INT, CATEGORY INT, Source INT);
INSERT INTO [REC-NCM] VALUES
 ('EPC-E1', 'Add insulation to exposed roofs.', 'Applies to roofs with little or no insulation.', 'MEDIUM', 'MEDIUM', 'SHORT', 'HIGH', 3, 1, 1, 1),
 ('EPC-H1', 'Replace boilers older than fifteen years.', '', 'HIGH', 'HIGH', 'MEDIUM', 'MEDIUM', 6, 2, 2, 1),
 ('EPC-W1', 'Insulate hot water storage and pipework.', '', 'LOW', 'LOW', 'SHORT', 'HIGH', 1, 3, 3, 1),
 ('EPC-L1', 'Fit occupancy sensing to lighting in rarely used spaces.', '', 'LOW', 'LOW', 'SHORT', 'MEDIUM', 2, 1, 4, 1),
 ('USER', 'Recommendation entered by the assessor.', '', '', '', '', '', 0, 1, 1, 1),
 ('EPC-X9', 'Recommendation of another source.', '', 'LOW', 'LOW', 'LONG', 'LOW', 9, 1, 1, 2);

-- Linked tables and their sources (rewritten by the start-up link check and by tool 001) ---
INSERT INTO LinkedTables VALUES
 ('activity_sbem_L', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmsbem.mdb'),
 ('hvac-system_type', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmsbem.mdb'),
 ('q_hvac-system_tHEFFd', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmsbem.mdb'),
 ('q_hvac-system_tCEFFd', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmsbem.mdb'),
 ('project_complexity', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\nctproject.mdb'),
 ('project_transaction_type', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\nctproject.mdb'),
 ('AllConstructionsByCategory', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmUserLib.mdb'),
 ('AllGlazingsByCategory', 'C:\Program Files\PrireRel\PrireRel Carbon Checker\iSBEM_v5.2.d\iNCT\ncmUserLib.mdb');

DROP TABLE hvac_class; DROP TABLE hvac_type_list; DROP TABLE hvac_class_heat_source;
DROP TABLE hvac_heat_source_eff; DROP TABLE hvac_option;
