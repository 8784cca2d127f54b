-- Schema of the student database (Resources\db.mdb), created when the file is new.
-- Text compares without regard to case, as in Jet. Every student may see the class data
-- (UserAdmin): the program sets the flag nowhere.
CREATE TABLE Users (
    UserName TEXT COLLATE NOCASE PRIMARY KEY,
    UserAdmin YESNO NOT NULL DEFAULT 1
);
CREATE TABLE UserRecords (
    UserName TEXT COLLATE NOCASE,
    UserSubject TEXT COLLATE NOCASE,
    UserSubjectDifficulty TEXT COLLATE NOCASE,
    UserScore NUMERIC,
    UserScoreBreakdown TEXT,
    UserDate DATETIME
);
CREATE TABLE UserNotes (
    UserName TEXT COLLATE NOCASE PRIMARY KEY,
    UserNote MEMO
);
