-- The Cottages database: the Rooms table that frmCottages edits, with its first rooms.
CREATE TABLE Rooms (
    Room nvarchar(10) NOT NULL PRIMARY KEY,
    BedCode nvarchar(50) NULL,
    Jacuzzi bit NOT NULL,
    [Private Access] bit NOT NULL,
    Fireplace bit NOT NULL
);
INSERT INTO Rooms (Room, BedCode, Jacuzzi, [Private Access], Fireplace) VALUES
    ('101', 'K', 1, 0, 1),
    ('102', 'Q', 0, 1, 0),
    ('103', 'D', 0, 0, 0),
    ('201', 'K', 1, 1, 1),
    ('202', 'QQ', 0, 1, 1);
