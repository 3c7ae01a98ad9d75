-- The trainer's local database: made from this file when data/JugEX22.mdb is missing.
-- GAME: one row per guessed machine; the PNO 0 row holds the starting TOTAL of 0.
CREATE TABLE GAME (PNO INTEGER, GNO INTEGER, GUESS INTEGER, CONF INTEGER, POINT INTEGER, TOTAL INTEGER);
INSERT INTO GAME VALUES (0, 0, 0, 0, 0, 0);
-- KAT: one row per machine of the strategy simulator, player 'P' or rival 'K'.
CREATE TABLE KAT (LNO INTEGER PRIMARY KEY AUTOINCREMENT, PLAYER TEXT, PNO INTEGER, GNO INTEGER, COIN INTEGER,
    TCOIN INTEGER, CONF INTEGER, REASON TEXT, PARAM INTEGER, C1 TEXT);
