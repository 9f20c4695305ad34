CREATE TABLE garnovexAbsence_Data (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ApptPersID int NULL,
    ApptPersName nvarchar(255) NULL,
    ApptPersNumber nvarchar(50) NULL,
    ApptAbsenceID nvarchar(50) NULL,
    ApptAbsenceName nvarchar(255) NULL,
    ApptStart datetime NULL,
    ApptEnd datetime NULL,
    ApptAllDay bit NULL,
    ApptBackColor int NULL,
    ApptTextColor int NULL,
    ApptBorderColor int NULL,
    ApptBorderWidth int NULL,
    ApptNote nvarchar(max) NULL
)
GO
CREATE TABLE garnovexWorkflow_Data (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    ApptPersID int NULL,
    ApptPersName nvarchar(255) NULL,
    ApptPersNumber nvarchar(50) NULL,
    ApptAbsenceID nvarchar(50) NULL,
    ApptAbsenceName nvarchar(255) NULL,
    ApptStart datetime NULL,
    ApptEnd datetime NULL,
    ApptAllDay bit NULL,
    ApptBackColor int NULL,
    ApptTextColor int NULL,
    ApptBorderColor int NULL,
    ApptBorderWidth int NULL,
    ApptNote nvarchar(max) NULL
)
GO
