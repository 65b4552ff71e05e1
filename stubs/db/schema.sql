-- Stand-in for the host program's database: not the host's schema. It holds the tables the
-- plug-in's own SQL names and those the stand-in entities (stubs/*.vb) read and write, with the
-- columns they use. Names are unquoted, so PostgreSQL folds them to lower case.

CREATE TABLE Config (StartDate timestamp NOT NULL, EndDate timestamp NOT NULL, DefaultLanguage int NOT NULL, UseBarCode boolean NOT NULL DEFAULT false);
CREATE TABLE Currency (Code text PRIMARY KEY, Label text NOT NULL, CodeIso text NOT NULL DEFAULT '', CodeAlpha text NOT NULL,
  CurrencyPrecision double precision NOT NULL, BusinessRound double precision NOT NULL, BusinessRoundRule int NOT NULL DEFAULT 0, IsMain boolean NOT NULL DEFAULT false);
-- Labels of records in the host's languages (GData.GDeclaration.EListLanguage values).
CREATE TABLE Label (Entity text, CompanyCode text, Code text, Language int, Label text NOT NULL, PRIMARY KEY (Entity, CompanyCode, Code, Language));
CREATE TABLE ChipType (CompanyCode text, ChipType int, PRIMARY KEY (CompanyCode, ChipType));
CREATE TABLE AccessControlFeature (Feature int PRIMARY KEY);

CREATE TABLE Company (Code text PRIMARY KEY, Name text NOT NULL, PriceGroup_CompanyCode text NOT NULL DEFAULT '', PriceGroup_Code text NOT NULL DEFAULT '');
CREATE TABLE Partner (CompanyCode text, Code text, Label text NOT NULL, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE PartnerConfig (Partner_CompanyCode text, Partner_Code text, ACType int NOT NULL DEFAULT 0, PublishWarning int NOT NULL DEFAULT 0,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code));
CREATE TABLE PartnerLanguage (Partner_CompanyCode text, Partner_Code text, LanguageCode int, SortOrder int NOT NULL DEFAULT 0,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code, LanguageCode));
CREATE TABLE PartnerManufacturer (Partner_CompanyCode text, Partner_Code text, ManufacturerCode text, PRIMARY KEY (Partner_CompanyCode, Partner_Code, ManufacturerCode));
CREATE TABLE Contract (CompanyCode text, Code text, CashDeskModelCompanyCode text NOT NULL, CashDeskModelCode text NOT NULL, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE PartnerContract (Partner_CompanyCode text, Partner_Code text, Contract_CompanyCode text, Contract_Code text, CashDeskCode text NOT NULL,
  PublishType int NOT NULL DEFAULT 0, DepotAllowed boolean NOT NULL DEFAULT false, LastPublishState int NOT NULL DEFAULT 0, LastPublishDate timestamp,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code));
CREATE TABLE PartnerContractLock (Partner_CompanyCode text, Partner_Code text, Contract_CompanyCode text, Contract_Code text, PublicationRunning boolean NOT NULL,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code));

CREATE TABLE CashDeskModel (CompanyCode text, Code text, Label text NOT NULL DEFAULT '', PRIMARY KEY (CompanyCode, Code));
CREATE TABLE CashDeskModelPriceGroup (CashDeskModel_CompanyCode text, CashDeskModel_Code text, PriceGroup_CompanyCode text, PriceGroup_Code text, SortOrder int NOT NULL DEFAULT 0,
  PRIMARY KEY (CashDeskModel_CompanyCode, CashDeskModel_Code, PriceGroup_CompanyCode, PriceGroup_Code));
CREATE TABLE CashDeskModelGroup (CashDeskModel_CompanyCode text, CashDeskModel_Code text, Group_CompanyCode text, Group_Type text, Group_Code text,
  PRIMARY KEY (CashDeskModel_CompanyCode, CashDeskModel_Code, Group_CompanyCode, Group_Type, Group_Code));
CREATE TABLE GroupTicket (CompanyCode text, Group_CompanyCode text, Group_Type text, Group_Code text, Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint,
  PRIMARY KEY (CompanyCode, Group_Type, Group_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit));

CREATE TABLE Calendar (CompanyCode text, Code text, CType int, PeriodType_Code text NOT NULL DEFAULT '', PRIMARY KEY (CompanyCode, Code, CType));
CREATE TABLE PeriodType (CompanyCode text, Calendar_Code text, Calendar_Type int, Code text, PRIMARY KEY (CompanyCode, Calendar_Code, Calendar_Type, Code));
CREATE TABLE Period (CompanyCode text, Calendar_Code text, Calendar_Type int, PeriodType_Code text, InternalRef int, StartDate timestamp NOT NULL, EndDate timestamp NOT NULL,
  PRIMARY KEY (CompanyCode, Calendar_Code, Calendar_Type, PeriodType_Code, InternalRef));
-- Type: GData.GDeclaration.EPriceGroupType.
CREATE TABLE PriceGroup (CompanyCode text, Code text, Label text NOT NULL, Type int NOT NULL DEFAULT 0, Calendar_CompanyCode text NOT NULL, Calendar_Code text NOT NULL,
  Calendar_Type int NOT NULL DEFAULT 0, BPriceGroup_CompanyCode text NOT NULL DEFAULT '', BPriceGroup_Code text NOT NULL DEFAULT '', Group_CompanyCode text NOT NULL DEFAULT '',
  Group_Code text NOT NULL DEFAULT '', Group_Type text NOT NULL DEFAULT '', Exclusive boolean NOT NULL DEFAULT true, SortOrder int NOT NULL DEFAULT 0, PRIMARY KEY (CompanyCode, Code));

CREATE TABLE ProductType (CompanyCode text, Code text, Label text NOT NULL, SortOrder int NOT NULL DEFAULT 0, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE CustomerType (CompanyCode text, Code text, Label text NOT NULL, AgeMin int NOT NULL DEFAULT -1, AgeMax int NOT NULL DEFAULT -1, SortOrder int NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code));
-- RefUnit: GData.GDeclaration.ERefUnit (0 = day).
CREATE TABLE Unit (CompanyCode text, Code text, Label text NOT NULL, RefUnit int NOT NULL DEFAULT 0, NumberOfRefUnit int NOT NULL DEFAULT 1, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE Validity (CompanyCode text, Code text, Usage int, Label text NOT NULL, RefUnit int NOT NULL DEFAULT 0, NumberOfRefUnit int NOT NULL DEFAULT 1,
  PRIMARY KEY (CompanyCode, Code, Usage));
CREATE TABLE Tax (CompanyCode text, Code text, Label text NOT NULL, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE TaxPeriod (CompanyCode text, Tax_Code text, StartDate timestamp, Rate double precision NOT NULL, PRIMARY KEY (CompanyCode, Tax_Code, StartDate));

-- ValidityDateType: EValidityDateMode; PriceMode: 0 automatic, 1 manual, 2 manual trigger.
CREATE TABLE Ticket (CompanyCode text, Code text, MinUnit smallint, MaxUnit smallint NOT NULL, Label text NOT NULL,
  ProductType_CompanyCode text NOT NULL DEFAULT '', ProductType_Code text NOT NULL DEFAULT '', Unit_CompanyCode text NOT NULL DEFAULT '', Unit_Code text NOT NULL DEFAULT '',
  CustomerType_CompanyCode text NOT NULL DEFAULT '', CustomerType_Code text NOT NULL DEFAULT '', Tax_CompanyCode text NOT NULL DEFAULT '', TaxCode text NOT NULL DEFAULT '',
  Calendar_CompanyCode text NOT NULL DEFAULT '', Calendar_Code text NOT NULL DEFAULT '', Calendar_Type int, Support_CompanyCode text NOT NULL DEFAULT '', Support_Code text NOT NULL DEFAULT '',
  Printable boolean NOT NULL DEFAULT false, ProrataPrice boolean NOT NULL DEFAULT false, DefaultPrice boolean NOT NULL DEFAULT false, WithoutUsage boolean NOT NULL DEFAULT false,
  Duplicate boolean NOT NULL DEFAULT true, B2CRequired boolean NOT NULL DEFAULT false, VariableSupport boolean NOT NULL DEFAULT false, CRetraining boolean NOT NULL DEFAULT false,
  SortOrder int NOT NULL DEFAULT 0, TType text NOT NULL DEFAULT '', Duration int, DurationUnit int NOT NULL DEFAULT 0, ValidityDateType int NOT NULL DEFAULT 0, PriceMode int NOT NULL DEFAULT 0,
  PRIMARY KEY (CompanyCode, Code, MinUnit));
-- Price and MoreUnitPrice are amounts; DiscountPrice and DiscountMoreUnitPrice are percentages of a speed price group.
CREATE TABLE Price (PriceGroup_CompanyCode text, PriceGroup_Code text, PeriodType_CompanyCode text, PeriodType_Cal text, PeriodType_CalType int, PeriodType_Code text,
  Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, Price double precision, MoreUnitPrice double precision, DiscountPrice double precision, DiscountMoreUnitPrice double precision,
  PRIMARY KEY (PriceGroup_CompanyCode, PriceGroup_Code, PeriodType_CompanyCode, PeriodType_Cal, PeriodType_CalType, PeriodType_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit));

CREATE TABLE MoreInfo (CompanyCode text, Code text, Label text NOT NULL, InfoList_CompanyCode text NOT NULL DEFAULT '', InfoListCode text NOT NULL DEFAULT '', RegExp text NOT NULL DEFAULT '',
  MinValue text NOT NULL DEFAULT '', MaxValue text NOT NULL DEFAULT '', DefaultValue text NOT NULL DEFAULT '', MIType int NOT NULL, FreeEdit boolean NOT NULL DEFAULT false, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE InfoListItem (CompanyCode text, InfoList_Code text, Code text, Label text NOT NULL, SortOrder int NOT NULL DEFAULT 0, PRIMARY KEY (CompanyCode, InfoList_Code, Code));
-- LinkType: ELinkTicketType (0 mandatory, 1 optional, 2 recommended).
CREATE TABLE LinkTicket (PriceGroup_CompanyCode text, PriceGroup_Code text, Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint,
  Linked_CompanyCode text, Linked_Code text, Linked_MinUnit smallint, LinkType int NOT NULL DEFAULT 0, IssueOnSameTicket boolean NOT NULL DEFAULT false, Free boolean NOT NULL DEFAULT false,
  QuantityRepetition boolean NOT NULL DEFAULT false, Nbr smallint NOT NULL DEFAULT 1, UsageMoreInfo boolean NOT NULL DEFAULT true, LinkOption boolean NOT NULL DEFAULT false, SortOrder int NOT NULL DEFAULT 0,
  PRIMARY KEY (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Linked_CompanyCode, Linked_Code, Linked_MinUnit));
CREATE TABLE LinkMoreInfo (PriceGroup_CompanyCode text, PriceGroup_Code text, Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, MoreInfo_CompanyCode text, MoreInfo_Code text,
  Mandatory boolean NOT NULL DEFAULT false, ActionCode boolean NOT NULL DEFAULT false, StartDate timestamp, EndDate timestamp, MinUsage smallint NOT NULL DEFAULT 0, SortOrder smallint NOT NULL DEFAULT 0,
  MandatoryInVoucher boolean NOT NULL DEFAULT false, PRIMARY KEY (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, MoreInfo_CompanyCode, MoreInfo_Code));

-- What a publication stores.
CREATE TABLE PublishedTicket (CompanyCode text, InternalRef text, Partner_CompanyCode text NOT NULL, Partner_Code text NOT NULL, Contract_CompanyCode text NOT NULL, Contract_Code text NOT NULL,
  ProductID text NOT NULL, ConsumerCategoryID text NOT NULL, PriceCategoryID text NOT NULL, ProductCategoryID text NOT NULL, ValidityCategoryID text NOT NULL, TicketCompanyCode text NOT NULL,
  TicketCode text NOT NULL, TicketMinUnit smallint NOT NULL, TicketUsage smallint NOT NULL, PriceGroupCompanyCode text NOT NULL, PriceGroupCode text NOT NULL, IsControlled boolean NOT NULL,
  PRIMARY KEY (CompanyCode, InternalRef));
CREATE TABLE PublishedProperty (PublishedTicket_CompanyCode text, PublishedTicket_InternalRef text, PKey text, PValue text NOT NULL,
  PRIMARY KEY (PublishedTicket_CompanyCode, PublishedTicket_InternalRef, PKey), FOREIGN KEY (PublishedTicket_CompanyCode, PublishedTicket_InternalRef) REFERENCES PublishedTicket);
CREATE TABLE Contractor (Partner_CompanyCode text, Partner_Code text, Contract_CompanyCode text, Contract_Code text, Contractor text NOT NULL,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code));
CREATE TABLE TicketCatalogue (Partner_CompanyCode text, Partner_Code text, Contract_CompanyCode text, Contract_Code text, Catalogue text NOT NULL,
  PRIMARY KEY (Partner_CompanyCode, Partner_Code, Contract_CompanyCode, Contract_Code));

-- The access-control server's answers (stubs/GAccessControl.vb).
CREATE TABLE AccessControl (CompanyCode text PRIMARY KEY, Reachable boolean NOT NULL, ContractorId text NOT NULL DEFAULT '');
CREATE TABLE AccessControlCatalog (CashDeskCode text PRIMARY KEY, CatalogId text NOT NULL);
CREATE TABLE AccessLocation (CompanyCode text, Id text, Type text NOT NULL, Name text NOT NULL, Description text NOT NULL DEFAULT '', PRIMARY KEY (CompanyCode, Id));
-- DurationType: GSDControl ELawControl; SDRefUnit: ESDRefUnit.
CREATE TABLE AccessProduct (Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, DurationType int NOT NULL, SDRefUnit int NOT NULL DEFAULT 2,
  Duration int NOT NULL DEFAULT 1, IsDepotAllowed boolean NOT NULL DEFAULT false, PRIMARY KEY (Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit));
-- Encoding: a permission encoded on the data carrier, else a property of the product. Type: GDTAProperty.TypeEnum; Category: 0 any, 1 permission.
CREATE TABLE AccessProperty (Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, Encoding boolean, Key text, Value text NOT NULL, Type int NOT NULL DEFAULT 0,
  Category int NOT NULL DEFAULT 0, PRIMARY KEY (Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Encoding, Key));

-- Printing: OPOSUsage GData EOPOSUsage; PrinterType_Code GDevice EPrinterType; OPOSPart 0 begin, 1 page, 2 end (NULL: not an OPOS format).
CREATE TABLE PrintingFormat (CompanyCode text, Code text, Label text NOT NULL, XDim smallint NOT NULL, YDim smallint NOT NULL, OPOSUsage int NOT NULL DEFAULT 1,
  PrinterType_Code int NOT NULL DEFAULT 1, OPOSPart int, PRIMARY KEY (CompanyCode, Code));
-- The formats a ticket of a price group is printed with; PFType: GData EPFType (0 sale, 1 reservation).
CREATE TABLE TicketPrintingFormat (PriceGroup_CompanyCode text, PriceGroup_Code text, Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, PFType int,
  PrintingFormat_CompanyCode text, PrintingFormat_Code text, PRIMARY KEY (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, PFType, PrintingFormat_Code));
-- InfoCode, TicketInfoType, DisplayFormat, ULCase: GData enums. Style bits 1 inverse, 2 bold, 4 underline, 8 italic; colours are OLE values.
CREATE TABLE TextField (CompanyCode text, PrintingFormat_Code text, Id int, MoreInfo_CompanyCode text NOT NULL DEFAULT '', MoreInfo_Code text NOT NULL DEFAULT '',
  Ticket_CompanyCode text NOT NULL DEFAULT '', Ticket_Code text NOT NULL DEFAULT '', Ticket_MinUnit int, Info text NOT NULL DEFAULT '', Advert_Code text NOT NULL DEFAULT '',
  Font text NOT NULL DEFAULT '', InfoCode int NOT NULL DEFAULT 0, TicketInfoType int NOT NULL DEFAULT 0, DisplayFormat int NOT NULL DEFAULT 0, ULCase int NOT NULL DEFAULT 0,
  FirstChar int NOT NULL DEFAULT 0, NumberOfChar int NOT NULL DEFAULT 0, XPos int NOT NULL, YPos int NOT NULL, YDim int NOT NULL, WritingDirection int NOT NULL DEFAULT 0,
  Style int NOT NULL DEFAULT 0, TextColor int NOT NULL DEFAULT 0, BackColor int NOT NULL DEFAULT 16777215, PRIMARY KEY (CompanyCode, PrintingFormat_Code, Id));
CREATE TABLE PictureField (CompanyCode text, PrintingFormat_Code text, Id int, MoreInfo_Code text NOT NULL DEFAULT '', XPos int NOT NULL, YPos int NOT NULL,
  Rotation int NOT NULL DEFAULT 0, ZoomX int NOT NULL DEFAULT 0, ZoomY int NOT NULL DEFAULT 0, PRIMARY KEY (CompanyCode, PrintingFormat_Code, Id));
-- Supports (data carriers) and the deposit ticket sold with each; TicketSupport: the supports a ticket uses in a price group (SupportType: ETicketSupportType).
CREATE TABLE Support (CompanyCode text, Code text, Ticket_CompanyCode text NOT NULL DEFAULT '', Ticket_Code text NOT NULL DEFAULT '', Ticket_MinUnit int, PRIMARY KEY (CompanyCode, Code));
CREATE TABLE TicketSupport (PriceGroup_CompanyCode text, PriceGroup_Code text, Ticket_CompanyCode text, Ticket_Code text, Ticket_MinUnit smallint, SupportType int NOT NULL DEFAULT 0,
  Support_CompanyCode text, Support_Code text, PRIMARY KEY (PriceGroup_CompanyCode, PriceGroup_Code, Ticket_CompanyCode, Ticket_Code, Ticket_MinUnit, Support_CompanyCode, Support_Code));
-- Where the bar code is printed; GPrinterType 255: any printer.
CREATE TABLE BarCode (GPrinterType int, GWritingDirection int, GXPos int NOT NULL, GYPos int NOT NULL, GYDim int NOT NULL, PRIMARY KEY (GPrinterType, GWritingDirection));
