-- Stand-in for cards.cdb, the card database that the game client ships and YdkToList only reads.
-- Build it with: sqlite3 cards.cdb < stubs/cards.sql
-- texts: column 1 is the card's name; datas: column 4 is the card's type.
-- A few real cards, with each kind of type that getCardType maps, and a synchro tuner, whose type
-- it sorts by its bits.
CREATE TABLE texts (id INTEGER PRIMARY KEY, name TEXT, desc TEXT);
CREATE TABLE datas (id INTEGER PRIMARY KEY, ot INTEGER, alias INTEGER, setcode INTEGER, type INTEGER, atk INTEGER, def INTEGER, level INTEGER);
INSERT INTO texts VALUES
 (46986414, 'Dark Magician', 'Normal monster.'),
 (89631139, 'Blue-Eyes White Dragon', 'Normal monster.'),
 (26202165, 'Sangan', 'Effect monster.'),
 (63977008, 'Junk Synchron', 'Tuner effect monster.'),
 (55144522, 'Pot of Greed', 'Normal spell.'),
 (5318639, 'Mystical Space Typhoon', 'Quick-play spell.'),
 (44095762, 'Mirror Force', 'Normal trap.'),
 (41420027, 'Solemn Judgment', 'Counter trap.'),
 (55761792, 'Black Luster Ritual', 'Ritual spell.'),
 (23995346, 'Blue-Eyes Ultimate Dragon', 'Fusion monster.'),
 (63519819, 'Thousand-Eyes Restrict', 'Fusion effect monster.'),
 (44508094, 'Stardust Dragon', 'Synchro effect monster.'),
 (50091196, 'Formula Synchron', 'Synchro tuner effect monster.'),
 (84013237, 'Number 39: Utopia', 'Xyz effect monster.');
INSERT INTO datas VALUES
 (46986414, 3, 0, 0, 17, 2500, 2100, 7),
 (89631139, 3, 0, 0, 17, 3000, 2500, 8),
 (26202165, 3, 0, 0, 33, 1000, 600, 3),
 (63977008, 3, 0, 0, 4129, 1300, 500, 3),
 (55144522, 3, 0, 0, 2, 0, 0, 0),
 (5318639, 3, 0, 0, 65538, 0, 0, 0),
 (44095762, 3, 0, 0, 4, 0, 0, 0),
 (41420027, 3, 0, 0, 1048580, 0, 0, 0),
 (55761792, 3, 0, 0, 130, 0, 0, 0),
 (23995346, 3, 0, 0, 65, 4500, 3800, 12),
 (63519819, 3, 0, 0, 97, 0, 0, 1),
 (44508094, 3, 0, 0, 8225, 2500, 2000, 8),
 (50091196, 3, 0, 0, 12321, 200, 1500, 2),
 (84013237, 3, 0, 0, 8388641, 2500, 2000, 4);
