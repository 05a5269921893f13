-- Stored procedures the program calls, in the system database (SystemConnectionString: ZalrevikSys), where the books are.

USE ZalrevikSys;
GO

-- The XML import's merge of an additional book (004's CLS_ImportarCFDIv2.ImportBooksAdicionales, on the system
-- connection): @TableTemp is a table [dbo].[TMP_…] that holds the rows read from the vouchers (one a key), @Book the
-- book (eClient, eSupplier, eEmployee, eProduct, eProductSupplier, eProductTrabajador), @Fields its columns in the
-- book and in the table, @FieldsKey the columns that identify a record (e.g. RFC, or Clave,RFCProveedor), @Overwrite
-- whether records already in the book take the new values. Rows whose key is not in the book are added with the
-- book's next document numbers (FOL_ACT advances by as many). The table is dropped. A result whose first cell is not
-- empty is the error the caller reports.
CREATE PROCEDURE [dbo].[SP_BulkInsertToTables]
    @Usuario nvarchar(50),
    @TableTemp nvarchar(128),
    @Book nvarchar(128),
    @Fields nvarchar(max),
    @FieldsKey nvarchar(max),
    @Overwrite bit
AS
BEGIN
    SET NOCOUNT ON;
    DECLARE @BookId int, @Table nvarchar(128), @List nvarchar(max), @Field nvarchar(128), @Pos int,
        @Join nvarchar(max) = '', @Order nvarchar(max) = '', @Set nvarchar(max) = '', @Cols nvarchar(max) = '', @Vals nvarchar(max) = '', @sql nvarchar(max);
    SELECT @BookId = b.CVE_BLOQ, @Table = m.TAB_ENC FROM dbCONF_BLOQ b INNER JOIN DBMAESTRA m ON m.CVE_BLOQ = b.CVE_BLOQ
        WHERE b.DES_BLOQ = UPPER(@Book) AND b.ESTATUS = 'A';
    IF @Table IS NULL
    BEGIN
        EXEC ('DROP TABLE [dbo].[' + @TableTemp + ']');
        SELECT 'No existe el book ' + @Book AS Mensaje;
        RETURN;
    END

    SET @List = @FieldsKey + ',';
    WHILE CHARINDEX(',', @List) > 0
    BEGIN
        SET @Pos = CHARINDEX(',', @List);
        SET @Field = LTRIM(RTRIM(LEFT(@List, @Pos - 1)));
        SET @List = SUBSTRING(@List, @Pos + 1, LEN(@List));
        IF @Field <> ''
        BEGIN
            SET @Join = @Join + CASE WHEN @Join = '' THEN '' ELSE ' AND ' END + 't.[' + @Field + '] = s.[' + @Field + ']';
            SET @Order = @Order + CASE WHEN @Order = '' THEN '' ELSE ', ' END + 's.[' + @Field + ']';
        END
    END

    SET @List = @Fields + ',';
    WHILE CHARINDEX(',', @List) > 0
    BEGIN
        SET @Pos = CHARINDEX(',', @List);
        SET @Field = LTRIM(RTRIM(LEFT(@List, @Pos - 1)));
        SET @List = SUBSTRING(@List, @Pos + 1, LEN(@List));
        IF @Field <> ''
        BEGIN
            SET @Set = @Set + CASE WHEN @Set = '' THEN '' ELSE ', ' END + 't.[' + @Field + '] = s.[' + @Field + ']';
            SET @Cols = @Cols + ', [' + @Field + ']';
            SET @Vals = @Vals + ', s.[' + @Field + ']';
        END
    END

    IF @Overwrite = 1 AND @Set <> ''
    BEGIN
        SET @sql = 'UPDATE t SET ' + @Set + ' FROM [dbo].[' + @Table + '] t INNER JOIN [dbo].[' + @TableTemp + '] s ON ' + @Join;
        EXEC sp_executesql @sql;
    END

    SET @sql = 'DECLARE @Folio int; SELECT @Folio = FOL_ACT FROM dbCONF_BLOQ WHERE CVE_BLOQ = @BookId; ' +
        'INSERT INTO [dbo].[' + @Table + '] ([NUM_DOC]' + @Cols + ') SELECT ROW_NUMBER() OVER (ORDER BY ' + @Order + ') + @Folio - 1' + @Vals +
        ' FROM [dbo].[' + @TableTemp + '] s WHERE NOT EXISTS (SELECT 1 FROM [dbo].[' + @Table + '] t WHERE ' + @Join + '); ' +
        'UPDATE dbCONF_BLOQ SET FOL_ACT = @Folio + @@ROWCOUNT WHERE CVE_BLOQ = @BookId;';
    EXEC sp_executesql @sql, N'@BookId int', @BookId = @BookId;

    EXEC ('DROP TABLE [dbo].[' + @TableTemp + ']');
END
GO
