-- Stand-in for Microsoft SQL Server: seed of the DELTA database (the Delta weighbridge system's tables,
-- with the columns its models and queries use). Fixed sample dates in Nov and Dec 2026.
CREATE TABLE dbo.SecondWeightLog (
    [SevkNo] bigint NOT NULL PRIMARY KEY,
    [Plate] nvarchar(100) NULL,
    [GDate] datetime NULL,
    [GTime] datetime NULL,
    [CTime] datetime NULL,
    [CDate] datetime NULL,
    [GStationName] nvarchar(100) NULL,
    [CStationName] nvarchar(100) NULL,
    [Firm] nvarchar(100) NULL,
    [Component] nvarchar(100) NULL,
    [Opsiyon1] nvarchar(100) NULL,
    [Opsiyon2] nvarchar(100) NULL,
    [Opsiyon3] nvarchar(100) NULL,
    [Opsiyon4] nvarchar(100) NULL,
    [Opsiyon5] nvarchar(100) NULL,
    [Opsiyon6] nvarchar(100) NULL,
    [Opsiyon7] nvarchar(100) NULL,
    [Opsiyon8] nvarchar(100) NULL,
    [Opsiyon9] nvarchar(100) NULL,
    [Opsiyon10] nvarchar(100) NULL,
    [Opsiyon11] nvarchar(100) NULL,
    [Opsiyon12] nvarchar(100) NULL,
    [FirstWeight] real NULL,
    [SecondWeight] int NULL,
    [Net] real NULL,
    [KonteynerNo] nvarchar(100) NULL,
    [KonteynerPayload] real NULL,
    [KonteynerTare] real NULL,
    [UserName] nvarchar(100) NULL,
    [Deleted] smallint NULL,
    [DeletedUserName] nvarchar(100) NULL,
    [DeletedDate] datetime NULL,
    [Status] int NULL
)
GO

CREATE TABLE dbo.Firm (
    [Ident] nvarchar(100) NOT NULL PRIMARY KEY,
    [Name] nvarchar(100) NULL,
    [Aders] nvarchar(100) NULL,
    [Tel] nvarchar(100) NULL,
    [Fax] nvarchar(100) NULL,
    [Vergi] nvarchar(100) NULL,
    [VergiNo] nvarchar(100) NULL
)
GO

CREATE TABLE dbo.Companent (
    [Ident] nvarchar(100) NOT NULL PRIMARY KEY,
    [Name] nvarchar(100) NULL,
    [Description] nvarchar(100) NULL
)
GO

CREATE TABLE dbo.TagList (
    [TagID] nvarchar(100) NOT NULL PRIMARY KEY,
    [Plate] nvarchar(100) NULL,
    [FirstReader] nvarchar(100) NULL,
    [SecondReader] nvarchar(100) NULL,
    [Firm] nvarchar(100) NULL,
    [Companent] nvarchar(100) NULL,
    [Opt1] nvarchar(100) NULL,
    [Opt2] nvarchar(100) NULL,
    [Opt3] nvarchar(100) NULL,
    [Opt4] nvarchar(100) NULL,
    [Opt5] nvarchar(100) NULL,
    [Opt6] nvarchar(100) NULL,
    [Opt7] nvarchar(100) NULL,
    [Opt8] nvarchar(100) NULL,
    [Opt9] nvarchar(100) NULL,
    [Opt10] nvarchar(100) NULL,
    [Opt11] nvarchar(100) NULL,
    [Opt12] nvarchar(100) NULL
)
GO

CREATE TABLE dbo.Truck (
    [ID] bigint NOT NULL PRIMARY KEY,
    [Plate] nvarchar(100) NULL,
    [Tare] real NULL,
    [FixTare] smallint NULL,
    [FixTruck] smallint NULL,
    [TDate] datetime NULL,
    [TTime] datetime NULL
)
GO

INSERT INTO Firm (Ident, Name, Aders, Tel, Fax, Vergi, VergiNo) VALUES
 ('120.001', N'ÖRNEK İNŞAAT A.Ş.', N'ÇANKAYA CAD. NO:5 ANKARA', '03124440001', '06690', N'ÇANKAYA', '3456789012'),
 ('120.002', N'AHMET YILMAZ', N'GAZİ MAH. NO:7 İZMİR', '05320000002', '35040', NULL, '11111111110');
INSERT INTO Companent (Ident, Name, Description) VALUES ('C30', N'C30 BETON', N'C30/37 HAZIR BETON'), ('NAK', N'NAKLİYE HİZMETİ', N'NAKLİYE');
INSERT INTO TagList (TagID, Plate, FirstReader, SecondReader, Firm, Companent, Opt1) VALUES
 ('T001', '06 ABC 123', 'R1', 'R2', N'ÖRNEK İNŞAAT A.Ş.', N'C30 BETON', N'MEHMET,DEMİR,12345678950'),
 ('T002', '35 XYZ 456', 'R1', 'R2', N'AHMET YILMAZ', N'C30 BETON', N'ALİ VELİ,KAYA,23456789012');
INSERT INTO Truck (ID, Plate, Tare, FixTare, FixTruck, TDate, TTime) VALUES (1, '06 ABC 123', 14000, 1, 1, '2026-11-01 00:00:00.000', '2026-11-01 08:00:00.000'), (2, '35 XYZ 456', 13500, 1, 1, '2026-11-01 00:00:00.000', '2026-11-01 08:00:00.000');
INSERT INTO SecondWeightLog (SevkNo, Plate, GDate, GTime, CTime, CDate, GStationName, CStationName, Firm, Component, Opsiyon1, Opsiyon2, Opsiyon3, Opsiyon11, Opsiyon12, FirstWeight, SecondWeight, Net, UserName, Deleted, Status) VALUES
 (1001, '06 ABC 123', '2026-12-01 00:00:00.000', '2026-12-01 07:50:00.000', '2026-12-01 08:20:00.000', '2026-12-01 00:00:00.000', 'KANTAR1', 'KANTAR1', N'ÖRNEK İNŞAAT A.Ş.', N'C30 BETON', N'MEHMET,DEMİR,12345678950', 'SP-1', '17', NULL, NULL, 14000, 33000, 19000, 'ADMIN', 0, 1),
 (1002, '06 ABC 123', '2026-12-02 00:00:00.000', '2026-12-02 10:00:00.000', '2026-12-02 10:35:00.000', '2026-12-02 00:00:00.000', 'KANTAR1', 'KANTAR1', N'ÖRNEK İNŞAAT A.Ş.', N'C30 BETON', N'MEHMET,DEMİR,12345678950', 'SP-2', '17', '0', '0', 14000, 35000, 21000, 'ADMIN', 0, 1),
 (1003, '35 XYZ 456', '2026-11-20 00:00:00.000', '2026-11-20 13:40:00.000', '2026-11-20 14:05:00.000', '2026-11-20 00:00:00.000', 'KANTAR1', 'KANTAR1', N'AHMET YILMAZ', N'C30 BETON', N'ALİ VELİ,KAYA,23456789012', 'SP-3', 'BORNOVA', NULL, NULL, 13500, 30500, 17000, 'ADMIN', 0, 1);
