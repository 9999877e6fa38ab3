-- The stock report's database: its schema and a small seed. The start command loads it into Stock.db.
CREATE TABLE Hospital (hoc_code TEXT PRIMARY KEY, hoc_name TEXT, Address TEXT, hoc_phone TEXT, HospitalDecimal INTEGER);
CREATE TABLE Item (itc_code TEXT PRIMARY KEY, itc_alias TEXT, itc_name TEXT);
CREATE TABLE Stock (itc_code TEXT REFERENCES Item, batch TEXT, expiry TEXT, qty REAL, rate REAL, mrp REAL);
CREATE TABLE UserMenu (ho_code TEXT, user_code TEXT, module TEXT, CMENU_UNIQUEID TEXT);

INSERT INTO Hospital VALUES ('H1', 'City Hospital', '12 Main Road', '0400 123 456', 3);
INSERT INTO Item VALUES ('PCM500', 'PCM', 'Paracetamol 500 mg'), ('AMX250', 'AMX', 'Amoxicillin 250 mg'),
  ('ORS', 'ORS', 'ORS sachet'), ('GLOVE', 'GLV', 'Surgical gloves');
INSERT INTO Stock VALUES ('PCM500', 'P1', '2027-06-30', 120, 0.5, 1), ('PCM500', 'P2', '2028-01-31', 80.5, 0.55, 1.1),
  ('AMX250', 'A1', '2027-09-30', 40, 2.1, 3), ('ORS', 'O1', '2027-03-31', 200, 0.8, 1.2);
-- ADMIN may see rates in the stock reports ("IT"); CLERK only in another module.
INSERT INTO UserMenu VALUES ('H1', 'ADMIN', 'IT', 'REP_SHOW_RATE'), ('H1', 'CLERK', 'PH', 'REP_SHOW_RATE');
