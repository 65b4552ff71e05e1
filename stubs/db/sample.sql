-- Sample host data for the stand-in database: one company (C1) selling ski passes, its partner
-- P1 with two contracts, and everything Publish reads to build their catalogues.
-- Languages: 0 en, 1 de (GData.GDeclaration.EListLanguage).

INSERT INTO Config VALUES ('2026-12-01 00:00:00', '2027-04-30 23:59:59', 0, false);
INSERT INTO Currency VALUES ('EUR', 'Euro', 'EUR', 'EUR', 0.01, 0.01, 0, true);
INSERT INTO ChipType VALUES ('C1', 1);

INSERT INTO Company VALUES ('C1', 'Alpine Lifts', 'C1', 'PG1');
INSERT INTO Label VALUES ('Company', 'C1', 'C1', 0, 'Alpine Lifts'), ('Company', 'C1', 'C1', 1, 'Alpine Bergbahnen');

INSERT INTO Partner VALUES ('C1', 'P1', 'Snow Travel');
INSERT INTO PartnerConfig VALUES ('C1', 'P1', 0, 15);
INSERT INTO PartnerLanguage VALUES ('C1', 'P1', 0, 1), ('C1', 'P1', 1, 2);
INSERT INTO Contract VALUES ('C1', 'K1', 'C1', 'CDM1'), ('C1', 'K2', 'C1', 'CDM2');
INSERT INTO PartnerContract (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code, CashDeskCode) VALUES
  ('C1', 'P1', 'C1', 'K1', 'CD01'), ('C1', 'P1', 'C1', 'K2', 'CD02');

-- CDM1 sells both price groups and every ticket; CDM2 sells the standard group and the tickets of group G1.
INSERT INTO CashDeskModel VALUES ('C1', 'CDM1', 'Web shop'), ('C1', 'CDM2', 'Day-pass kiosk');
INSERT INTO CashDeskModelPriceGroup VALUES ('C1', 'CDM1', 'C1', 'PG1', 1), ('C1', 'CDM1', 'C1', 'PG2', 2), ('C1', 'CDM2', 'C1', 'PG1', 1);
INSERT INTO CashDeskModelGroup VALUES ('C1', 'CDM2', 'C1', 'Group', 'G1');
INSERT INTO GroupTicket VALUES ('C1', 'C1', 'Group', 'G1', 'C1', 'DAY', 1);

-- The season calendar: low season around the Christmas high season.
INSERT INTO Calendar VALUES ('C1', 'CAL1', 0, 'LOW');
INSERT INTO PeriodType VALUES ('C1', 'CAL1', 0, 'LOW'), ('C1', 'CAL1', 0, 'HIGH');
INSERT INTO Period VALUES ('C1', 'CAL1', 0, 'LOW', 1, '2026-12-01 00:00:00', '2026-12-18 23:59:59'),
  ('C1', 'CAL1', 0, 'HIGH', 2, '2026-12-19 00:00:00', '2027-01-03 23:59:59'),
  ('C1', 'CAL1', 0, 'LOW', 3, '2027-01-04 00:00:00', '2027-04-30 23:59:59');

INSERT INTO PriceGroup (CompanyCode, Code, Label, Calendar_CompanyCode, Calendar_Code, SortOrder) VALUES ('C1', 'PG1', 'Standard', 'C1', 'CAL1', 1), ('C1', 'PG2', 'Reduced', 'C1', 'CAL1', 2);
INSERT INTO Label VALUES ('PriceGroup', 'C1', 'PG1', 0, 'Standard'), ('PriceGroup', 'C1', 'PG1', 1, 'Normalpreis'),
  ('PriceGroup', 'C1', 'PG2', 0, 'Reduced'), ('PriceGroup', 'C1', 'PG2', 1, 'Ermäßigt');

INSERT INTO ProductType VALUES ('C1', 'SKI', 'Ski pass', 1), ('C1', 'ACC', 'Accessories', 2);
INSERT INTO Label VALUES ('ProductType', 'C1', 'SKI', 0, 'Ski pass'), ('ProductType', 'C1', 'SKI', 1, 'Skipass'),
  ('ProductType', 'C1', 'ACC', 0, 'Accessories'), ('ProductType', 'C1', 'ACC', 1, 'Zubehör');
INSERT INTO CustomerType (CompanyCode, Code, Label, SortOrder) VALUES ('C1', 'ADULT', 'Adult', 1);
INSERT INTO Label VALUES ('CustomerType', 'C1', 'ADULT', 0, 'Adult'), ('CustomerType', 'C1', 'ADULT', 1, 'Erwachsener');
INSERT INTO Unit VALUES ('C1', 'D1', 'day', 0, 1), ('C1', 'D6', 'days', 0, 6);
INSERT INTO Label VALUES ('Unit', 'C1', 'D1', 0, 'day'), ('Unit', 'C1', 'D1', 1, 'Tag'), ('Unit', 'C1', 'D6', 0, 'days'), ('Unit', 'C1', 'D6', 1, 'Tage');
INSERT INTO Tax VALUES ('C1', 'VAT', 'VAT 8.1%');
INSERT INTO TaxPeriod VALUES ('C1', 'VAT', '2024-01-01 00:00:00', 8.1);

INSERT INTO Ticket (CompanyCode, Code, MinUnit, MaxUnit, Label, ProductType_CompanyCode, ProductType_Code, Unit_CompanyCode, Unit_Code,
  CustomerType_CompanyCode, CustomerType_Code, Tax_CompanyCode, TaxCode, Printable, SortOrder, ValidityDateType) VALUES
  ('C1', 'DAY', 1, 1, 'Day pass', 'C1', 'SKI', 'C1', 'D1', 'C1', 'ADULT', 'C1', 'VAT', true, 1, 1),
  ('C1', 'WEEK', 1, 1, '6-day pass', 'C1', 'SKI', 'C1', 'D6', 'C1', 'ADULT', 'C1', 'VAT', true, 2, 1),
  ('C1', 'CARD', 1, 1, 'Keycard', 'C1', 'ACC', '', '', 'C1', 'ADULT', 'C1', 'VAT', false, 3, 0);
INSERT INTO Label VALUES ('Ticket', 'C1', 'DAY', 0, 'Day pass'), ('Ticket', 'C1', 'DAY', 1, 'Tageskarte'),
  ('Ticket', 'C1', 'WEEK', 0, '6-day pass'), ('Ticket', 'C1', 'WEEK', 1, '6-Tage-Karte'),
  ('Ticket', 'C1', 'CARD', 0, 'Keycard'), ('Ticket', 'C1', 'CARD', 1, 'Keycard');

INSERT INTO Price (PriceGroup_CompanyCode, PriceGroup_Code, PeriodType_CompanyCode, PeriodType_Cal, PeriodType_CalType, PeriodType_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Price) VALUES
  ('C1', 'PG1', 'C1', 'CAL1', 0, 'LOW', 'C1', 'DAY', 1, 60), ('C1', 'PG1', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'DAY', 1, 68),
  ('C1', 'PG1', 'C1', 'CAL1', 0, 'LOW', 'C1', 'WEEK', 1, 300), ('C1', 'PG1', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'WEEK', 1, 340),
  ('C1', 'PG1', 'C1', 'CAL1', 0, 'LOW', 'C1', 'CARD', 1, 5), ('C1', 'PG1', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'CARD', 1, 5),
  ('C1', 'PG2', 'C1', 'CAL1', 0, 'LOW', 'C1', 'DAY', 1, 45), ('C1', 'PG2', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'DAY', 1, 51),
  ('C1', 'PG2', 'C1', 'CAL1', 0, 'LOW', 'C1', 'WEEK', 1, 225), ('C1', 'PG2', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'WEEK', 1, 255),
  ('C1', 'PG2', 'C1', 'CAL1', 0, 'LOW', 'C1', 'CARD', 1, 5), ('C1', 'PG2', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'CARD', 1, 5);

-- Partner P2 publishes for the access control: contract K3 of C1 (cash desk CD03), and K4 of
-- company C2, whose access control can't be reached. Its warning mask lets the not-encodable
-- warning (2) through. The access control controls DAY (days, depot allowed) and WEEK (stored
-- value) and does not know CARD.
INSERT INTO Partner VALUES ('C1', 'P2', 'Gate Tours');
INSERT INTO PartnerConfig VALUES ('C1', 'P2', 1, 2);
INSERT INTO PartnerLanguage VALUES ('C1', 'P2', 0, 1), ('C1', 'P2', 1, 2);
INSERT INTO Contract VALUES ('C1', 'K3', 'C1', 'CDM1'), ('C2', 'K4', 'C1', 'CDM2');
INSERT INTO PartnerContract (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code, CashDeskCode, DepotAllowed) VALUES
  ('C1', 'P2', 'C1', 'K3', 'CD03', true), ('C1', 'P2', 'C2', 'K4', 'CD04', false);
INSERT INTO AccessControl VALUES ('C1', true, 'AC-ALPINE'), ('C2', false, 'AC-C2');
INSERT INTO AccessControlCatalog VALUES ('CD03', 'AC-SHOP-3');
INSERT INTO AccessLocation VALUES ('C1', 'A1', 'Area', 'Summit area', 'Lifts above 2000 m'), ('C1', 'G1', 'Gate', 'Valley gate', 'Main entrance');
INSERT INTO AccessProduct VALUES ('C1', 'DAY', 1, 1, 2, 1, true), ('C1', 'WEEK', 1, 3, 2, 6, false);
INSERT INTO AccessProperty VALUES ('C1', 'DAY', 1, true, 'Entries', '5', 1, 0), ('C1', 'DAY', 1, true, 'Credit', '12.5', 2, 0),
  ('C1', 'DAY', 1, true, 'PhotoCheck', 'true', 3, 0), ('C1', 'DAY', 1, true, 'Zone', 'A', 0, 0), ('C1', 'DAY', 1, true, 'Turnstile', 'T1', 0, 1),
  ('C1', 'WEEK', 1, true, 'Points', '6', 1, 0), ('C1', 'DAY', 1, false, 'ProductNo', '1001', 0, 0), ('C1', 'WEEK', 1, false, 'ProductNo', '1006', 0, 0);
