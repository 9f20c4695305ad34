CREATE TABLE garnovexTimeCatcher_Data (
    ID int IDENTITY(1,1) NOT NULL PRIMARY KEY,
    DueStartDateTime datetime NULL,
    DueEndDateTime datetime NULL,
    Resource1 nvarchar(255) NULL,
    Resource2_1 nvarchar(255) NULL,
    Resource2_2 nvarchar(255) NULL,
    Resource3_1 nvarchar(255) NULL,
    Resource3_2 nvarchar(255) NULL,
    Description1 nvarchar(max) NULL,
    Description2 nvarchar(max) NULL,
    CreationDate datetime NOT NULL DEFAULT GETDATE()
)
GO
CREATE PROCEDURE CopyTimes @ID int, @NextDateTime datetime = NULL
AS
INSERT INTO garnovexTimeCatcher_Data (DueStartDateTime, DueEndDateTime, Resource1, Resource2_1, Resource2_2, Resource3_1, Resource3_2, Description1, Description2, CreationDate)
SELECT COALESCE(@NextDateTime, DueStartDateTime), COALESCE(@NextDateTime, DueEndDateTime), Resource1, Resource2_1, Resource2_2, Resource3_1, Resource3_2, Description1, Description2, CreationDate
FROM garnovexTimeCatcher_Data WHERE ID = @ID
GO
CREATE PROCEDURE GetResources_Res1
AS
SELECT DISTINCT Resource1 FROM garnovexTimeCatcher_Data ORDER BY Resource1
GO
CREATE PROCEDURE GetResources_Res2_1
AS
SELECT DISTINCT Resource2_1 FROM garnovexTimeCatcher_Data ORDER BY Resource2_1
GO
CREATE PROCEDURE GetResources_Res2_1_by_Res1 @Resource1 nvarchar(255)
AS
SELECT DISTINCT Resource2_1 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 ORDER BY Resource2_1
GO
CREATE PROCEDURE GetResources_Res2_2
AS
SELECT DISTINCT Resource2_2 FROM garnovexTimeCatcher_Data ORDER BY Resource2_2
GO
CREATE PROCEDURE GetResources_Res2_2_by_Res1 @Resource1 nvarchar(255)
AS
SELECT DISTINCT Resource2_2 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 ORDER BY Resource2_2
GO
CREATE PROCEDURE GetResources_Res2_2_by_Res1_and_Res2_1 @Resource1 nvarchar(255), @Resource2_1 nvarchar(255)
AS
SELECT DISTINCT Resource2_2 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 AND Resource2_1 = @Resource2_1 ORDER BY Resource2_2
GO
CREATE PROCEDURE GetResources_Res2_2_by_Res2_1 @Resource2_1 nvarchar(255)
AS
SELECT DISTINCT Resource2_2 FROM garnovexTimeCatcher_Data WHERE Resource2_1 = @Resource2_1 ORDER BY Resource2_2
GO
CREATE PROCEDURE GetResources_Res3_1
AS
SELECT DISTINCT Resource3_1 FROM garnovexTimeCatcher_Data ORDER BY Resource3_1
GO
CREATE PROCEDURE GetResources_Res3_1_by_Res1 @Resource1 nvarchar(255)
AS
SELECT DISTINCT Resource3_1 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 ORDER BY Resource3_1
GO
CREATE PROCEDURE GetResources_Res3_2
AS
SELECT DISTINCT Resource3_2 FROM garnovexTimeCatcher_Data ORDER BY Resource3_2
GO
CREATE PROCEDURE GetResources_Res3_2_by_Res1 @Resource1 nvarchar(255)
AS
SELECT DISTINCT Resource3_2 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 ORDER BY Resource3_2
GO
CREATE PROCEDURE GetResources_Res3_2_by_Res1_and_Res3_1 @Resource1 nvarchar(255), @Resource3_1 nvarchar(255)
AS
SELECT DISTINCT Resource3_2 FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 AND Resource3_1 = @Resource3_1 ORDER BY Resource3_2
GO
CREATE PROCEDURE GetResources_Res3_2_by_Res3_1 @Resource3_1 nvarchar(255)
AS
SELECT DISTINCT Resource3_2 FROM garnovexTimeCatcher_Data WHERE Resource3_1 = @Resource3_1 ORDER BY Resource3_2
GO
CREATE PROCEDURE GetTimes @Resource1 nvarchar(255), @Count int
AS
SELECT TOP (@Count) ID, DueStartDateTime, DueEndDateTime, '' AS FormattedDateTime, Resource2_1, Resource2_2, Resource3_1, Resource3_2, Description1, Description2
FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 ORDER BY DueStartDateTime DESC
GO
CREATE PROCEDURE GetNextDateTime @Resource1 nvarchar(255)
AS
SELECT MAX(DueEndDateTime) FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1
GO
CREATE PROCEDURE GetStatistic_by_Date @DateFrom datetime, @DateUntil datetime
AS
SELECT DueStartDateTime, DueEndDateTime, Resource1, Resource2_1, Resource2_2, Resource3_1, Resource3_2, Description1, Description2
FROM garnovexTimeCatcher_Data WHERE DueStartDateTime >= @DateFrom AND DueStartDateTime < @DateUntil ORDER BY DueStartDateTime DESC
GO
CREATE PROCEDURE GetStatistic_by_Date_and_Res1 @DateFrom datetime, @DateUntil datetime, @Resource1 nvarchar(255)
AS
SELECT DueStartDateTime, DueEndDateTime, Resource1, Resource2_1, Resource2_2, Resource3_1, Resource3_2, Description1, Description2
FROM garnovexTimeCatcher_Data WHERE Resource1 = @Resource1 AND DueStartDateTime >= @DateFrom AND DueStartDateTime < @DateUntil ORDER BY DueStartDateTime DESC
GO
