-- Scalar functions of the company database PELDAREX_76123456.
-- Batches end with a line GO.

USE PELDAREX_76123456
GO

CREATE FUNCTION dbo.StockGeneral (@codbus VARCHAR(30))
RETURNS DECIMAL(18,4)
AS
BEGIN
    RETURN ISNULL((SELECT SUM(saltot) FROM InvStock WHERE codbus = @codbus), 0)
END
GO
