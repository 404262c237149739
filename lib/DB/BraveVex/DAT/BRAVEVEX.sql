CREATE TABLE [BRAVEVEX] (
    [出差單號] INTEGER PRIMARY KEY,
    [員工代碼] varchar(20),
    [員工姓名] nvarchar(50),
    [出差起始日] varchar(8),
    [出差結束日] varchar(8),
    [已結報] char(1)
);
