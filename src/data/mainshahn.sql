-- Schema for data\mainshahn.tornetra, rebuilt in SQLite from the SQL the VB.NET sources send
-- through CData.QueryDatabase / CData.DatabaseCommand.
-- Table and column names keep the spelling the code uses. SQLite, like Access/Jet, matches
-- table and column names without regard to case (ASCII).
-- DATETIME columns get NUMERIC affinity in SQLite. CData has to store the values it parses out
-- of the #...# literals in one fixed form (for example 'YYYY-MM-DD') and hand them back as
-- System.DateTime (see the dialect section).

-- ---------- users / log-in ----------
CREATE TABLE Eusers (
    ename  TEXT    NOT NULL,              -- login name, shown in LoginForm1 / frmSetUPUsers lists
    epass  TEXT    NOT NULL,              -- publicdic.Encode7Bit(4-char password), hex text
    f1     BOOLEAN NOT NULL DEFAULT 0,    -- permission flags, written as True/False literals
    f2     BOOLEAN NOT NULL DEFAULT 0,
    f3     BOOLEAN NOT NULL DEFAULT 0,
    f4     BOOLEAN NOT NULL DEFAULT 0,
    f5     BOOLEAN NOT NULL DEFAULT 0,
    f6     BOOLEAN NOT NULL DEFAULT 0,
    f7     BOOLEAN NOT NULL DEFAULT 0,
    f8     BOOLEAN NOT NULL DEFAULT 0,
    f9     BOOLEAN NOT NULL DEFAULT 0,
    f10    BOOLEAN NOT NULL DEFAULT 0,
    f11    BOOLEAN NOT NULL DEFAULT 0
);

CREATE TABLE EntryLog (                   -- one row per successful log-in (insert only)
    edate  DATETIME,
    etime  TEXT,                          -- TimeOfDay.TimeOfDay.ToString  -> "HH:mm:ss"
    euser  TEXT
);

-- ---------- settings ----------
CREATE TABLE epasst (                     -- 7 settings rows, addressed by eid 1..7 AND by position
    eid    INTEGER PRIMARY KEY AUTOINCREMENT,
    epass  TEXT NOT NULL DEFAULT ''
);

CREATE TABLE currency_moves (             -- one row: markup rule
    f1     REAL NOT NULL DEFAULT 0,       -- GainMonyLem (amount threshold)
    f2     REAL NOT NULL DEFAULT 0        -- gainValue (added to amounts <= f1)
);

CREATE TABLE todayMM (                    -- shifts; the highest temm is the current shift
    temm   INTEGER NOT NULL,
    edate  DATETIME                       -- only used by frmDelB4Date's purge
);

CREATE TABLE todaysarch (                 -- one row: modem/COM-port mode
    enum    INTEGER NOT NULL DEFAULT 1,   -- 1 = auto-detect, 2 = manual COM numbers below
    evodnet INTEGER NOT NULL DEFAULT 0,   -- Vodafone COM number
    eetsnet INTEGER NOT NULL DEFAULT 0,   -- Etisalat COM number
    emobnet INTEGER NOT NULL DEFAULT 0    -- Mobinil COM number
);

CREATE TABLE todaysmoves (                -- referenced only by frmDelB4Date's purge
    edate  DATETIME
);

CREATE TABLE DALog (                      -- audit row written before the purge
    edate  DATETIME,
    etime  TEXT,
    euser  TEXT,
    f1     TEXT                           -- cut-off date as culture text ('" & BDate.Value & "')
);

-- ---------- clients and allowed amounts ----------
CREATE TABLE phonebook (
    ecode  INTEGER,                       -- client code (numeric: ORDER BY ecode, next = last+1)
    ecomp  INTEGER,                       -- carrier 1 Mobinil, 2 Vodafone, 3 Etisalat
    telnum TEXT,                          -- 11-digit phone number
    etype  INTEGER,                       -- 1 retail client, 2 wholesale client
    ename  TEXT
);

CREATE TABLE allowedMoney (
    ecode  INTEGER,                       -- carrier 1/2/3
    emony  REAL                           -- allowed top-up amount
);

-- ---------- top-up request pipeline ----------
-- wantednums -> okconfnums -> chargedone (success) / FaultDone (failure); archive: wantednumsDel
CREATE TABLE okconfnums (                 -- confirmed requests waiting to be charged
    ecode    TEXT,                        -- always '0' from the entry screens
    ename    TEXT,
    etel     TEXT,
    emony    REAL,
    etime    TEXT,
    edate    DATETIME,
    kcode    TEXT,                        -- carrier 1/2/3 (written as a bare number and as quoted text)
    enum     TEXT,                        -- "invoice number", always '0' from the entry screens
    etype    INTEGER,                     -- 1 retail, 2 wholesale
    emonyval REAL,                        -- amount after the currency_moves markup
    KID      INTEGER DEFAULT 0            -- request id from GetEidToday(); not unique, not auto
);

CREATE TABLE wantednums (                 -- pending requests (only re-filled by DelconfirmedNum)
    ecode    TEXT,
    ename    TEXT,
    etel     TEXT,
    emony    REAL,
    etime    TEXT,
    edate    DATETIME,
    kcode    TEXT,
    enum     TEXT,
    etype    INTEGER,
    emonyval REAL,
    KID      INTEGER DEFAULT 0            -- never in the INSERT column list but read back: default needed
);

CREATE TABLE wantednumsDel (              -- spelled wantednumsdel in frmAnalyser4 / frmDelB4Date
    rid      INTEGER PRIMARY KEY AUTOINCREMENT,   -- ORDER BY rid; never inserted
    ecode    TEXT,
    ename    TEXT,
    etel     TEXT,
    emony    REAL,
    etime    TEXT,
    edate    DATETIME,
    kcode    TEXT,
    enum     TEXT,
    etype    INTEGER,
    emonyval REAL,
    sheeft   INTEGER DEFAULT 0,           -- omitted by some INSERTs
    euser    TEXT                         -- omitted by some INSERTs
);

CREATE TABLE chargedone (                 -- successful top-ups
    rid      INTEGER PRIMARY KEY AUTOINCREMENT,   -- ORDER BY rid; never inserted
    ecode    TEXT,
    ename    TEXT,
    etel     TEXT,
    emony    REAL,
    etime    TEXT,
    edate    DATETIME,                    -- request date (filtered with = #date#)
    kcode    TEXT,
    enum     TEXT,
    rtime    TEXT,                        -- '" & Today & "' : today's date as culture TEXT, not a time
    rdate    DATETIME,                    -- execution date
    etype    INTEGER,
    emonyval REAL,
    sheeft   INTEGER,
    euser    TEXT,
    KID      INTEGER,
    telnum   TEXT GENERATED ALWAYS AS (etel) VIRTUAL   -- the number frmAnalyser.vb:56 reads; written as etel
);

CREATE TABLE FaultDone (                  -- failed top-ups
    rid      INTEGER PRIMARY KEY AUTOINCREMENT,   -- ORDER BY rid; never inserted
    ecode    TEXT,
    ename    TEXT,
    etel     TEXT,
    emony    REAL,
    etime    TEXT,
    edate    DATETIME,
    kcode    TEXT,
    enum     TEXT,
    rtime    TEXT,
    rdate    DATETIME,
    etype    INTEGER,
    rsms     TEXT,                        -- carrier reply text
    sheeft   INTEGER,
    euser    TEXT,
    KID      INTEGER,
    emonyval REAL DEFAULT 0               -- never inserted but read back: default needed
);

-- ---------- modem SMS logs ----------
CREATE TABLE incomesms (
    eid    INTEGER PRIMARY KEY AUTOINCREMENT,     -- ORDER BY eid; never inserted
    etime  TEXT,                          -- "<msg date> - <msg time>" text
    edate  DATETIME,                      -- date the row was logged
    smstxt TEXT,
    emony  REAL,
    ecomp  INTEGER,                       -- carrier code / flag / a balance (passed as Long)
    sheeft INTEGER,
    euser  TEXT,
    ename  TEXT,
    telnum TEXT
);

CREATE TABLE ImpSms (                     -- same row shape as incomesms
    eid    INTEGER PRIMARY KEY AUTOINCREMENT,     -- ORDER BY eid; never inserted
    etime  TEXT,
    edate  DATETIME,
    smstxt TEXT,
    emony  REAL,
    ecomp  INTEGER,
    sheeft INTEGER,
    euser  TEXT,
    ename  TEXT,
    telnum TEXT
);

CREATE TABLE incomereps (                 -- one row per charge attempt (insert + purge only)
    etime  TEXT,                          -- TimeOfDay.ToString -> culture "G" text of 0001-01-01 hh:mm:ss
    edate  DATETIME,
    smstxt TEXT,                          -- receives the client name (AddChrgRep(eTel, eName, ...))
    emony  REAL,
    ecomp  INTEGER,                       -- Val(Kcode)
    sheeft INTEGER,
    euser  TEXT,
    telnum TEXT
);

CREATE TABLE UnknownSms (                 -- writer subs exist but have no callers
    e1     INTEGER,                       -- ecompe (Long)
    e2     TEXT                           -- sms text
);

-- ---------- seed: a fresh install, with no licence ----------
-- eid 1: a fresh install's code, with no licence, so the program starts in its own trial.
-- eid 2..4 empty: the first start asks for the carrier passwords.
-- eid 5 the charge type, eid 6 the maximum amount, eid 7 the trial count Encode7Bit("  1  ").
INSERT INTO epasst (eid,epass) VALUES (1,'36D810868BC166305B6C38C3D96043182E069BC16CB1E10C67830D61B8186C0671');
INSERT INTO epasst (eid,epass) VALUES (2,'');
INSERT INTO epasst (eid,epass) VALUES (3,'');
INSERT INTO epasst (eid,epass) VALUES (4,'');
INSERT INTO epasst (eid,epass) VALUES (5,'0');
INSERT INTO epasst (eid,epass) VALUES (6,'500');
INSERT INTO epasst (eid,epass) VALUES (7,'20500C0402');

-- the one user, every permission, password 1234 (Encode7Bit)
INSERT INTO Eusers (ename,epass,f1,f2,f3,f4,f5,f6,f7,f8,f9,f10,f11)
     VALUES ('admin','31D98C06',1,1,1,1,1,1,1,1,1,1,1);
INSERT INTO currency_moves (f1,f2) VALUES (0,0);
INSERT INTO todayMM (temm,edate) VALUES (1,date('now','localtime'));
-- manual COM numbers: Mobinil 4, Vodafone 3, Etisalat 2, the ports the charge designers name
INSERT INTO todaysarch (enum,evodnet,eetsnet,emobnet) VALUES (2,3,2,4);
