-- Main database (ZENVIREL408_main.mdb, a SQLite file): projects, airport and runway data, aircraft,
-- model parameters and results. The build creates it with sqlite3 when it is absent.
CREATE TABLE Projects ([Project ID] INTEGER PRIMARY KEY, [Project Name] TEXT UNIQUE, [File Name] TEXT,
  [Date File] DATETIME, [Airport Name] TEXT, [Airport Code] TEXT, [Airport Location] TEXT);
CREATE TABLE Project_Characteristics ([Project ID] INTEGER PRIMARY KEY, Airport_Hub BOOLEAN NOT NULL DEFAULT 0, Airport_Commuter_Op BOOLEAN NOT NULL DEFAULT 0,
  Airport_SignificantTerrain BOOLEAN NOT NULL DEFAULT 0, Airport_Elevation DOUBLE, Apt_Annual_Volume DOUBLE, Growth DOUBLE, TLS DOUBLE, Analyst TEXT);
CREATE TABLE RWY_Characteristics ([Project ID] INTEGER NOT NULL, RWY_ID TEXT NOT NULL, ASDA DOUBLE, LDA DOUBLE, DispThr DOUBLE,
  Category TEXT, RSA_file_overrun TEXT, RSA_file_undershoot TEXT, RSA_file_veeroff TEXT,
  Side_RSA_right_width DOUBLE, Side_RSA_left_width DOUBLE, CTRL_IncProb BOOLEAN NOT NULL DEFAULT 0, CTRL_TotProb BOOLEAN NOT NULL DEFAULT 0, CTRL_TotProbRisk BOOLEAN NOT NULL DEFAULT 0,
  CTRL_Verify_Inputs BOOLEAN NOT NULL DEFAULT 0, PRIMARY KEY ([Project ID], RWY_ID));
CREATE TABLE Aircraft (ICAO_Code TEXT PRIMARY KEY, IATA_Code TEXT, MTOW DOUBLE, Wingspan DOUBLE, Type_code TEXT,
  Commuter BOOLEAN NOT NULL DEFAULT 0, Landing_Dist DOUBLE, Take_Off_Dist DOUBLE);
CREATE TABLE Location_Probability_Model_Parameters (INCIDENT_ID INTEGER PRIMARY KEY, Incident TEXT, [Range(VO)] TEXT,
  x_a_Raw DOUBLE, x_b_Raw DOUBLE, y_a_Raw DOUBLE, y_b_Raw DOUBLE, x_adj_factor DOUBLE, y_adj_factor DOUBLE,
  x_max_dist DOUBLE, y_max_dist DOUBLE);
CREATE TABLE Frequency_Model_Parameters (Incident TEXT PRIMARY KEY, Adjusted_Constant DOUBLE, User_Class_F DOUBLE,
  User_Class_G DOUBLE, User_Class_TC DOUBLE, Aircraft_Class_AB DOUBLE, Aircraft_Class_D DOUBLE, Aircraft_Class_DE DOUBLE,
  Aircraft_Class_F DOUBLE, Aircraft_Class_DEF DOUBLE, Ceiling_Less_200 DOUBLE, Ceiling_200_1000 DOUBLE, Ceiling_1000_2500 DOUBLE,
  Visibility DOUBLE, Visibility_Less_2 DOUBLE, Visibility_2_4 DOUBLE, Visibility_4_8 DOUBLE, Fog DOUBLE, Xwind DOUBLE,
  Xwind_5_12 DOUBLE, Xwind_2_5 DOUBLE, Xwind_More_12 DOUBLE, Gusts DOUBLE, TailHeadWind DOUBLE, TailHeadWind_2_5 DOUBLE,
  TailHeadWind_5_12 DOUBLE, TailHeadWind_More_12 DOUBLE, Icing DOUBLE, Slush DOUBLE, Snow DOUBLE, Frozen_Precipitation DOUBLE,
  Rain DOUBLE, Temperature DOUBLE, Temperature_Less_5 DOUBLE, Temperature_5_15 DOUBLE, Temperature_More_25 DOUBLE,
  Thunderstorm DOUBLE, Turboprop DOUBLE, ForeignDomestic DOUBLE, HubNoHub DOUBLE, Criticality_Factor DOUBLE, Night DOUBLE);
CREATE TABLE Airport_ProbResults ([Project ID] INTEGER PRIMARY KEY, LDVO_prob DOUBLE, TOVO_prob DOUBLE, Total_prob DOUBLE,
  LDVO_CIAP TEXT, TOVO_CIAP TEXT, Total_CIAP TEXT, LDVO_OATLS DOUBLE, TOVO_OATLS DOUBLE, Total_OATLS DOUBLE,
  LDVO_CITLS TEXT, TOVO_CITLS TEXT, Total_CITLS TEXT, LDVO_NOD INTEGER, TOVO_NOD INTEGER, Total_NOD INTEGER,
  LDVO_prob_risk DOUBLE, TOVO_prob_risk DOUBLE, Total_prob_risk DOUBLE, LDVO_CIAP_risk TEXT, TOVO_CIAP_risk TEXT,
  Total_CIAP_risk TEXT, LDVO_OATLS_risk DOUBLE, TOVO_OATLS_risk DOUBLE, Total_OATLS_risk DOUBLE,
  LDVO_CITLS_risk TEXT, TOVO_CITLS_risk TEXT, Total_CITLS_risk TEXT);
CREATE TABLE RWY_ProbResults ([Project ID] INTEGER NOT NULL, RWY_ID TEXT NOT NULL,
  LDVO_prob DOUBLE, TOVO_prob DOUBLE, Total_prob_side DOUBLE, LDVO_CIAP TEXT, TOVO_CIAP TEXT, Total_CIAP_side TEXT,
  LDVO_OATLS DOUBLE, TOVO_OATLS DOUBLE, Total_OATLS_side DOUBLE, LDVO_CITLS TEXT, TOVO_CITLS TEXT, Total_CITLS_side TEXT,
  LDVO_NOD INTEGER, TOVO_NOD INTEGER, Total_NOD_side INTEGER,
  LDVO_prob_risk DOUBLE, TOVO_prob_risk DOUBLE, Total_prob_side_risk DOUBLE, LDVO_CIAP_risk TEXT, TOVO_CIAP_risk TEXT,
  Total_CIAP_side_risk TEXT, LDVO_OATLS_risk DOUBLE, TOVO_OATLS_risk DOUBLE, Total_OATLS_side_risk DOUBLE,
  LDVO_CITLS_risk TEXT, TOVO_CITLS_risk TEXT, Total_CITLS_side_risk TEXT,
  PRIMARY KEY ([Project ID], RWY_ID));

-- The calibrated coefficients are not in this repository. Each frequency row gets an Adjusted_Constant
-- whose logistic value is the simplified analysis's default rate (1.195E-6 for landing incidents,
-- 2.590E-7 for take-off incidents) and 0 for every factor; each location row gets a = -0.02, b = 1
-- (P{d > y} = exp(a * y^b), y in ft).
INSERT INTO Frequency_Model_Parameters (Incident, Adjusted_Constant) VALUES
  ('LDOR', -13.637363177580086), ('LDUS', -13.637363177580086), ('LDVO', -13.637363177580086),
  ('TOOR', -15.16643751624684), ('TOVO', -15.16643751624684);
UPDATE Frequency_Model_Parameters SET User_Class_F = 0, User_Class_G = 0, User_Class_TC = 0, Aircraft_Class_AB = 0,
  Aircraft_Class_D = 0, Aircraft_Class_DE = 0, Aircraft_Class_F = 0, Aircraft_Class_DEF = 0, Ceiling_Less_200 = 0,
  Ceiling_200_1000 = 0, Ceiling_1000_2500 = 0, Visibility = 0, Visibility_Less_2 = 0, Visibility_2_4 = 0, Visibility_4_8 = 0,
  Fog = 0, Xwind = 0, Xwind_5_12 = 0, Xwind_2_5 = 0, Xwind_More_12 = 0, Gusts = 0, TailHeadWind = 0, TailHeadWind_2_5 = 0,
  TailHeadWind_5_12 = 0, TailHeadWind_More_12 = 0, Icing = 0, Slush = 0, Snow = 0, Frozen_Precipitation = 0, Rain = 0,
  Temperature = 0, Temperature_Less_5 = 0, Temperature_5_15 = 0, Temperature_More_25 = 0, Thunderstorm = 0, Turboprop = 0,
  ForeignDomestic = 0, HubNoHub = 0, Criticality_Factor = 0, Night = 0;
INSERT INTO Location_Probability_Model_Parameters (Incident, [Range(VO)]) VALUES
  ('LDOR', NULL), ('LDUS', NULL), ('TOOR', NULL),
  ('VO', '1'), ('VO', '2'), ('VO', '3'), ('VO', '4'), ('VO', '5'), ('VO', '6'), ('VO', '7'), ('VO', '8'), ('VO', '9'), ('VO', '10');
UPDATE Location_Probability_Model_Parameters SET x_a_Raw = -0.02, x_b_Raw = 1, y_a_Raw = -0.02, y_b_Raw = 1,
  x_adj_factor = 0, y_adj_factor = 0, x_max_dist = 1000, y_max_dist = 1000;

INSERT INTO Aircraft (ICAO_Code, IATA_Code, MTOW, Wingspan, Type_code, Commuter, Landing_Dist, Take_Off_Dist) VALUES
  ('A320', '320', 162040, 111.9, 'L2J', 0, 4724, 6900),
  ('B738', '738', 174200, 117.5, 'L2J', 0, 5400, 7600),
  ('B752', '752', 255000, 124.8, 'L2J', 0, 5000, 6500),
  ('A333', '333', 513677, 197.8, 'L2J', 0, 5900, 8200),
  ('B744', '744', 875000, 211.4, 'L4J', 0, 7000, 10000),
  ('B77W', '77W', 775000, 212.6, 'L2J', 0, 6900, 9800),
  ('E145', 'ER4', 48502, 65.8, 'L2J', 1, 4400, 6000),
  ('CRJ2', 'CR2', 53000, 69.6, 'L2J', 1, 4850, 6300),
  ('DH8D', 'DH4', 64500, 93.3, 'L2T', 1, 4300, 4600),
  ('AT72', 'AT7', 50700, 88.8, 'L2T', 1, 3500, 4400),
  ('C172', 'CN1', 2450, 36.1, 'L1P', 0, 1335, 1630);
