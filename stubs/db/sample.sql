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

-- Partner P3 publishes for the access-control printers: K5 with print masks (EPT_ACOPOS) and K6 as
-- OPOS XML (EPT_XML), both through cash desk model CDM3 and its price group PG3. The access control
-- offers the OPOS format and bar codes are printed.
INSERT INTO AccessControlFeature VALUES (0);
UPDATE Config SET UseBarCode = true;
INSERT INTO Partner VALUES ('C1', 'P3', 'Print Shop');
INSERT INTO PartnerConfig VALUES ('C1', 'P3', 0, 0);
INSERT INTO PartnerLanguage VALUES ('C1', 'P3', 0, 1), ('C1', 'P3', 1, 2);
INSERT INTO Contract VALUES ('C1', 'K5', 'C1', 'CDM3'), ('C1', 'K6', 'C1', 'CDM3');
INSERT INTO PartnerContract (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code, CashDeskCode, PublishType) VALUES
  ('C1', 'P3', 'C1', 'K5', 'CD05', 1), ('C1', 'P3', 'C1', 'K6', 'CD06', 2);
INSERT INTO CashDeskModel VALUES ('C1', 'CDM3', 'Printing desk');
INSERT INTO CashDeskModelPriceGroup VALUES ('C1', 'CDM3', 'C1', 'PG3', 1);
INSERT INTO PriceGroup (CompanyCode, Code, Label, Calendar_CompanyCode, Calendar_Code, SortOrder) VALUES ('C1', 'PG3', 'Printed', 'C1', 'CAL1', 3);
INSERT INTO Price (PriceGroup_CompanyCode, PriceGroup_Code, PeriodType_CompanyCode, PeriodType_Cal, PeriodType_CalType, PeriodType_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Price) VALUES
  ('C1', 'PG3', 'C1', 'CAL1', 0, 'LOW', 'C1', 'DAY', 1, 55), ('C1', 'PG3', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'DAY', 1, 62),
  ('C1', 'PG3', 'C1', 'CAL1', 0, 'LOW', 'C1', 'WEEK', 1, 280), ('C1', 'PG3', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'WEEK', 1, 320),
  ('C1', 'PG3', 'C1', 'CAL1', 0, 'LOW', 'C1', 'CARD', 1, 5), ('C1', 'PG3', 'C1', 'CAL1', 0, 'HIGH', 'C1', 'CARD', 1, 5);
-- The keycard goes with a day pass on the same card, and with a 6-day pass on a card of its own;
-- a day pass is sold on support S1, whose deposit is the keycard.
INSERT INTO LinkTicket (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Linked_CompanyCode, Linked_Code, Linked_MinUnit, LinkType, IssueOnSameTicket) VALUES
  ('C1', 'PG3', 'C1', 'DAY', 1, 'C1', 'CARD', 1, 0, true), ('C1', 'PG3', 'C1', 'WEEK', 1, 'C1', 'CARD', 1, 0, false);
INSERT INTO Support VALUES ('C1', 'S1', 'C1', 'CARD', 1);
INSERT INTO TicketSupport VALUES ('C1', 'PG3', 'C1', 'DAY', 1, 0, 'C1', 'S1');
-- F1: keycard layout of the day pass; F2: paper ticket of the 6-day pass; F3: the keycard's own layout.
INSERT INTO PrintingFormat VALUES ('C1', 'F1', 'Keycard layout', 54, 86, 1, 1, 1), ('C1', 'F2', 'Paper ticket', 80, 200, 3, 3, 1), ('C1', 'F3', 'Keycard', 54, 86, 1, 1, 1);
INSERT INTO TicketPrintingFormat VALUES ('C1', 'PG3', 'C1', 'DAY', 1, 0, 'C1', 'F1'), ('C1', 'PG3', 'C1', 'WEEK', 1, 0, 'C1', 'F2'), ('C1', 'PG3', 'C1', 'CARD', 1, 0, 'C1', 'F3');
-- InfoCode 10 ticket label, 32 start date, 33 end date; DisplayFormat 7 dd/MM/yyyy, 10 hh:mm:ss AM/PM; TicketInfoType 5 linked ticket label.
INSERT INTO TextField (CompanyCode, PrintingFormat_Code, Id, InfoCode, MoreInfo_CompanyCode, MoreInfo_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, TicketInfoType,
  Info, ULCase, DisplayFormat, XPos, YPos, YDim, Style, TextColor, BackColor, Font) VALUES
  ('C1', 'F1', 1, 10, '', '', '', '', NULL, 0, '', 0, 0, 10, 5, 4, 2, 0, 16777215, 'Arial'),
  ('C1', 'F1', 2, 0, 'C1', 'NAME', '', '', NULL, 0, '', 0, 0, 16, 5, 4, 8, 0, 16777215, ''),
  ('C1', 'F1', 3, 0, '', '', '', '', NULL, 0, 'have a nice day', 2, 0, 22, 5, 3, 0, 255, 16777215, ''),
  ('C1', 'F1', 4, 32, '', '', '', '', NULL, 0, '', 0, 7, 28, 5, 3, 1, 0, 16777215, ''),
  ('C1', 'F1', 5, 33, '', '', '', '', NULL, 0, '', 0, 10, 28, 40, 3, 0, 0, 16777215, ''),
  ('C1', 'F1', 6, 0, '', '', 'C1', 'CARD', 1, 5, '', 0, 0, 34, 5, 3, 0, 0, 16777215, ''),
  ('C1', 'F2', 1, 10, '', '', '', '', NULL, 0, '', 0, 0, 10, 10, 6, 2, 0, 16777215, 'Arial'),
  ('C1', 'F3', 1, 10, '', '', '', '', NULL, 0, '', 0, 0, 10, 5, 4, 0, 0, 16777215, '');
INSERT INTO PictureField (CompanyCode, PrintingFormat_Code, Id, MoreInfo_Code, XPos, YPos) VALUES ('C1', 'F1', 1, 'PHOTO', 5, 58);
INSERT INTO BarCode VALUES (255, 0, 5, 150, 20);

-- Company C3 and its partner P4: richer data. K7 is published as the exchange format alone through
-- cash desk model CDM7 (price groups BASE, SPEED and MIX); K8 as OPOS XML through CDM8 (BASE), which
-- publishes the tickets' validity calendars. BASE is the company's price group; SPEED takes 20 %
-- off BASE; MIX is not exclusive, so the company's prices fill in what it lacks.
INSERT INTO Company VALUES ('C3', 'Glacier Resort', 'C3', 'BASE');
INSERT INTO Label VALUES ('Company', 'C3', 'C3', 0, 'Glacier Resort'), ('Company', 'C3', 'C3', 1, 'Gletscherresort');
INSERT INTO ChipType VALUES ('C3', 1);
INSERT INTO Partner VALUES ('C3', 'P4', 'Glacier Travel');
INSERT INTO PartnerConfig VALUES ('C3', 'P4', 0, 14);
INSERT INTO PartnerLanguage VALUES ('C3', 'P4', 0, 1), ('C3', 'P4', 1, 2);
INSERT INTO Contract VALUES ('C3', 'K7', 'C3', 'CDM7'), ('C3', 'K8', 'C3', 'CDM8');
INSERT INTO PartnerContract (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code, CashDeskCode, PublishType) VALUES
  ('C3', 'P4', 'C3', 'K7', 'CD07', 0), ('C3', 'P4', 'C3', 'K8', 'CD08', 2);
INSERT INTO CashDeskModel VALUES ('C3', 'CDM7', 'Travel desk'), ('C3', 'CDM8', 'Kiosk');
INSERT INTO CashDeskModelPriceGroup VALUES ('C3', 'CDM7', 'C3', 'BASE', 1), ('C3', 'CDM7', 'C3', 'SPEED', 2), ('C3', 'CDM7', 'C3', 'MIX', 3), ('C3', 'CDM8', 'C3', 'BASE', 1);
-- Both cash desk models sell the passes of group PASSES; the extras are sold only with them.
INSERT INTO CashDeskModelGroup VALUES ('C3', 'CDM7', 'C3', 'Group', 'PASSES'), ('C3', 'CDM8', 'C3', 'Group', 'PASSES');
INSERT INTO GroupTicket VALUES ('C3', 'C3', 'Group', 'PASSES', 'C3', 'GDAY', 1), ('C3', 'C3', 'Group', 'PASSES', 'C3', 'GKID', 1), ('C3', 'C3', 'Group', 'PASSES', 'C3', 'VAL1', 1),
  ('C3', 'C3', 'Group', 'PASSES', 'C3', 'VALD', 1), ('C3', 'C3', 'Group', 'PASSES', 'C3', 'VALW', 1), ('C3', 'C3', 'Group', 'PASSES', 'C3', 'VALX', 1);

INSERT INTO Calendar VALUES ('C3', 'CAL', 0, 'SEASON');
INSERT INTO PeriodType VALUES ('C3', 'CAL', 0, 'SEASON');
INSERT INTO Period VALUES ('C3', 'CAL', 0, 'SEASON', 1, '2026-12-01 00:00:00', '2027-04-30 23:59:59');
INSERT INTO PriceGroup (CompanyCode, Code, Label, Type, Calendar_CompanyCode, Calendar_Code, BPriceGroup_CompanyCode, BPriceGroup_Code, Exclusive, SortOrder) VALUES
  ('C3', 'BASE', 'Base', 0, 'C3', 'CAL', '', '', true, 1), ('C3', 'SPEED', 'Early bird', 1, 'C3', 'CAL', 'C3', 'BASE', true, 2), ('C3', 'MIX', 'Partner', 0, 'C3', 'CAL', '', '', false, 3);

INSERT INTO ProductType VALUES ('C3', 'SKI', 'Ski pass', 1), ('C3', 'ACC', 'Extras', 2);
INSERT INTO CustomerType VALUES ('C3', 'ADULT', 'Adult', -1, -1, 1), ('C3', 'CHILD', 'Child', 6, 15, 2);
INSERT INTO Label VALUES ('CustomerType', 'C3', 'CHILD', 0, 'Child'), ('CustomerType', 'C3', 'CHILD', 1, 'Kind');
INSERT INTO Unit VALUES ('C3', 'D1', 'day', 0, 1);
INSERT INTO Label VALUES ('Unit', 'C3', 'D1', 0, 'day'), ('Unit', 'C3', 'D1', 1, 'Tag');
INSERT INTO Tax VALUES ('C3', 'VAT', 'VAT 8.1%');
INSERT INTO TaxPeriod VALUES ('C3', 'VAT', '2024-01-01 00:00:00', 8.1);

-- DAY is sold for 1 to 3 days; VAL1, VALD, VALW and VALX are valid on the days of their calendars.
INSERT INTO Ticket (CompanyCode, Code, MinUnit, MaxUnit, Label, ProductType_CompanyCode, ProductType_Code, Unit_CompanyCode, Unit_Code,
  CustomerType_CompanyCode, CustomerType_Code, Tax_CompanyCode, TaxCode, Calendar_CompanyCode, Calendar_Code, Calendar_Type, Printable, SortOrder, ValidityDateType) VALUES
  ('C3', 'GDAY', 1, 3, 'Glacier pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'ADULT', 'C3', 'VAT', '', '', NULL, true, 1, 1),
  ('C3', 'GKID', 1, 1, 'Kids pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'CHILD', 'C3', 'VAT', '', '', NULL, true, 2, 1),
  ('C3', 'GCARD', 1, 1, 'Keycard', 'C3', 'ACC', '', '', 'C3', 'ADULT', 'C3', 'VAT', '', '', NULL, false, 3, 0),
  ('C3', 'GINS', 1, 3, 'Insurance', 'C3', 'ACC', '', '', 'C3', 'ADULT', 'C3', 'VAT', '', '', NULL, false, 4, 0),
  ('C3', 'GLOCK', 1, 1, 'Locker', 'C3', 'ACC', '', '', 'C3', 'ADULT', 'C3', 'VAT', '', '', NULL, false, 5, 0),
  ('C3', 'VAL1', 1, 1, 'Christmas Eve pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'ADULT', 'C3', 'VAT', 'C3', 'ONE', 0, true, 6, 1),
  ('C3', 'VALD', 1, 1, 'Ski week pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'ADULT', 'C3', 'VAT', 'C3', 'DAILY', 0, true, 7, 1),
  ('C3', 'VALW', 1, 1, 'Mon-Wed-Fri pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'ADULT', 'C3', 'VAT', 'C3', 'WEEKLY', 0, true, 8, 1),
  ('C3', 'VALX', 1, 1, 'Event pass', 'C3', 'SKI', 'C3', 'D1', 'C3', 'ADULT', 'C3', 'VAT', 'C3', 'ODD', 0, true, 9, 1);
INSERT INTO Label VALUES ('Ticket', 'C3', 'GDAY', 0, 'Glacier pass'), ('Ticket', 'C3', 'GDAY', 1, 'Gletscherpass'), ('Ticket', 'C3', 'GINS', 0, 'Insurance'),
  ('Ticket', 'C3', 'GINS', 1, 'Versicherung');

INSERT INTO Price (PriceGroup_CompanyCode, PriceGroup_Code, PeriodType_CompanyCode, PeriodType_Cal, PeriodType_CalType, PeriodType_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit,
  Price, MoreUnitPrice, DiscountPrice, DiscountMoreUnitPrice) VALUES
  ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GDAY', 1, 50, 30, NULL, NULL), ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GKID', 1, 25, NULL, NULL, NULL),
  ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GCARD', 1, 5, NULL, NULL, NULL), ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GINS', 1, 4, NULL, NULL, NULL),
  ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GLOCK', 1, 3, NULL, NULL, NULL), ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'VAL1', 1, 20, NULL, NULL, NULL),
  ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'VALD', 1, 20, NULL, NULL, NULL), ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'VALW', 1, 20, NULL, NULL, NULL),
  ('C3', 'BASE', 'C3', 'CAL', 0, 'SEASON', 'C3', 'VALX', 1, 20, NULL, NULL, NULL),
  ('C3', 'SPEED', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GDAY', 1, NULL, NULL, 20, 20),
  ('C3', 'MIX', 'C3', 'CAL', 0, 'SEASON', 'C3', 'GDAY', 1, 45, NULL, NULL, NULL);

-- In BASE a glacier pass comes with a keycard on the same card, an optional insurance for as many
-- days and a free locker.
INSERT INTO LinkTicket (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Linked_CompanyCode, Linked_Code, Linked_MinUnit,
  LinkType, IssueOnSameTicket, Free, QuantityRepetition, Nbr, UsageMoreInfo, SortOrder) VALUES
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'GCARD', 1, 0, true, false, false, 1, true, 1),
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'GINS', 1, 1, false, false, true, 1, false, 2),
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'GLOCK', 1, 2, false, true, false, 2, true, 3);

-- What is asked when a glacier pass is sold in BASE. MIType: 0 info list, 1 text, 2 yes/no, 3 date,
-- 4 date and time, 5 long, 6 unsigned long, 7 integer, 8 image.
INSERT INTO MoreInfo (CompanyCode, Code, Label, InfoList_CompanyCode, InfoListCode, RegExp, MinValue, MaxValue, DefaultValue, MIType, FreeEdit) VALUES
  ('C3', 'SIZE', 'Boot size', 'C3', 'SIZES', '', '', '', '', 0, false), ('C3', 'PASSNO', 'Passport', '', '', '^[A-Z]{2}[0-9]{4}$', '', '', '', 1, false),
  ('C3', 'NEWS', 'Newsletter', '', '', '', '', '', '', 2, false), ('C3', 'BIRTH', 'Birth date', '', '', '', '', '', '', 3, false),
  ('C3', 'ARRIVAL', 'Arrival', '', '', '', '', '', '', 4, false), ('C3', 'POINTS', 'Bonus points', '', '', '', '-10', '1000', '', 5, false),
  ('C3', 'CARDNO', 'Club card', '', '', '', '0', '99999', '', 6, false), ('C3', 'AGE', 'Age', '', '', '', '18', '99', '', 7, false),
  ('C3', 'PHOTO', 'Photo', '', '', '', '', '', '', 8, false), ('C3', 'VCR', 'VALIDATION_CARD_REQUIRED', '', '', '', '', '', '1', 2, false);
INSERT INTO Label VALUES ('MoreInfo', 'C3', 'SIZE', 0, 'Boot size'), ('MoreInfo', 'C3', 'SIZE', 1, 'Schuhgröße'), ('MoreInfo', 'C3', 'AGE', 0, 'Age'), ('MoreInfo', 'C3', 'AGE', 1, 'Alter');
INSERT INTO InfoListItem VALUES ('C3', 'SIZES', 'S', 'Small', 1), ('C3', 'SIZES', 'M', 'Medium', 2), ('C3', 'SIZES', 'L', 'Large', 3);
INSERT INTO Label VALUES ('InfoListItem', 'C3', 'SIZES-S', 0, 'Small'), ('InfoListItem', 'C3', 'SIZES-S', 1, 'Klein'), ('InfoListItem', 'C3', 'SIZES-M', 0, 'Medium'),
  ('InfoListItem', 'C3', 'SIZES-M', 1, 'Mittel'), ('InfoListItem', 'C3', 'SIZES-L', 0, 'Large'), ('InfoListItem', 'C3', 'SIZES-L', 1, 'Groß');
INSERT INTO LinkMoreInfo (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, MoreInfo_CompanyCode, MoreInfo_Code, MinUsage, SortOrder) VALUES
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'SIZE', 0, 1), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'PASSNO', 0, 2), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'NEWS', 0, 3),
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'BIRTH', 0, 4), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'ARRIVAL', 0, 5), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'POINTS', 0, 6),
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'CARDNO', 0, 7), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'AGE', 2, 8), ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'PHOTO', 0, 9),
  ('C3', 'BASE', 'C3', 'GDAY', 1, 'C3', 'VCR', 0, 10);

-- The validity calendars: one day; five days in a row; Mondays, Wednesdays and Fridays; days of
-- changing hours.
INSERT INTO Calendar VALUES ('C3', 'ONE', 0, ''), ('C3', 'DAILY', 0, ''), ('C3', 'WEEKLY', 0, ''), ('C3', 'ODD', 0, '');
INSERT INTO PeriodType VALUES ('C3', 'ONE', 0, 'P'), ('C3', 'DAILY', 0, 'P'), ('C3', 'WEEKLY', 0, 'P'), ('C3', 'ODD', 0, 'P');
INSERT INTO Period VALUES ('C3', 'ONE', 0, 'P', 1, '2026-12-24 08:00:00', '2026-12-24 17:00:00'),
  ('C3', 'DAILY', 0, 'P', 1, '2027-01-11 09:00:00', '2027-01-11 16:00:00'), ('C3', 'DAILY', 0, 'P', 2, '2027-01-12 09:00:00', '2027-01-12 16:00:00'),
  ('C3', 'DAILY', 0, 'P', 3, '2027-01-13 09:00:00', '2027-01-13 16:00:00'), ('C3', 'DAILY', 0, 'P', 4, '2027-01-14 09:00:00', '2027-01-14 16:00:00'),
  ('C3', 'DAILY', 0, 'P', 5, '2027-01-15 09:00:00', '2027-01-15 16:00:00'),
  ('C3', 'WEEKLY', 0, 'P', 1, '2027-01-11 09:00:00', '2027-01-11 16:00:00'), ('C3', 'WEEKLY', 0, 'P', 2, '2027-01-13 09:00:00', '2027-01-13 16:00:00'),
  ('C3', 'WEEKLY', 0, 'P', 3, '2027-01-15 09:00:00', '2027-01-15 16:00:00'), ('C3', 'WEEKLY', 0, 'P', 4, '2027-01-18 09:00:00', '2027-01-18 16:00:00'),
  ('C3', 'WEEKLY', 0, 'P', 5, '2027-01-20 09:00:00', '2027-01-20 16:00:00'), ('C3', 'WEEKLY', 0, 'P', 6, '2027-01-22 09:00:00', '2027-01-22 16:00:00'),
  ('C3', 'ODD', 0, 'P', 1, '2027-02-01 09:00:00', '2027-02-01 16:00:00'), ('C3', 'ODD', 0, 'P', 2, '2027-02-02 10:00:00', '2027-02-02 18:00:00');
