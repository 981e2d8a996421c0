CREATE TABLE Album (
    aid CHAR(5) NOT NULL PRIMARY KEY,
    category NVARCHAR(50) NOT NULL,
    comment NVARCHAR(100) NOT NULL,
    updated DATE NOT NULL,
    favorite BIT NOT NULL
);

CREATE TABLE AlbumHistory (
    aid CHAR(5) NOT NULL,
    comment NVARCHAR(100) NOT NULL,
    lastmodified DATETIME NOT NULL
);
