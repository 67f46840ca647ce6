CREATE TABLE Schedule (
    SID INTEGER PRIMARY KEY AUTOINCREMENT,
    Schedule_ID INT, Group_ID INT, ToDo_Mode INT, ToDo_Shift INT, Fusen_ID INT, FCheck INT,
    FBackColor INT, FX INT, FY INT, FDX INT, FDY INT,
    SName TEXT, SMemo TEXT,
    StartTime DATETIME, EndTime DATETIME, AlarmTime1 DATETIME, AlarmTime2 DATETIME,
    AlarmMemo1 TEXT, AlarmMemo2 TEXT, AlarmSound1 INT, AlarmSound2 INT,
    SPriority INT, SRepeatCheck INT, RepeatEndDate DATETIME, ARepeatCheck INT, SCycle INT, SUnit INT,
    WeekCheck INT, WeekMonth INT, Mon INT, Tue INT, Wed INT, Thu INT, Fri INT, Sat INT, Sun INT,
    Opacity INT, ForeColor INT, BackColor INT
);
CREATE TABLE Schedule_Unit (
    SID INTEGER PRIMARY KEY AUTOINCREMENT,
    Unit_ID INT, Schedule_ID INT, Group_ID INT, Display_Order INT,
    ToDo_Mode INT, ToDo_Shift INT, ToDo_Check INT, Fusen_ID INT, FCheck INT, FON INT, FOFF INT, AlarmDone INT,
    FBackColor INT, FX INT, FY INT, FDX INT, FDY INT,
    SName TEXT, SMemo TEXT,
    ToDoBaseDate DATETIME, StartTime DATETIME, EndTime DATETIME, AlarmTime1 DATETIME, AlarmTime2 DATETIME, CheckedTime DATETIME,
    AlarmMemo1 TEXT, AlarmMemo2 TEXT, AlarmSound1 INT, AlarmSound2 INT,
    SPriority INT, SRepeatCheck INT, Opacity INT, ForeColor INT, BackColor INT
);
CREATE TABLE Management (
    SID INTEGER PRIMARY KEY AUTOINCREMENT,
    StartDate DATETIME, WarningDate DATETIME, LimitDate DATETIME, License INT,
    Fusen_ID INT, Schedule_ID INT, Unit_ID INT, Ver INT, SN TEXT, Str_License TEXT
);
CREATE TABLE Holiday (
    SID INTEGER PRIMARY KEY AUTOINCREMENT,
    Holiday_Date DATETIME, HMemo TEXT, BColor INT
);
CREATE TABLE Fusen (
    SID INTEGER PRIMARY KEY AUTOINCREMENT,
    Fusen_ID INT, FAck INT, DateTime_Create DATETIME,
    FX INT, FY INT, FDX INT, FDY INT, PDY INT,
    Brink INT, Opacity INT, TopMost INT, BackColor INT, FTitle TEXT, FMemo TEXT
);
INSERT INTO Management (License, Fusen_ID, Schedule_ID, Unit_ID, Ver, SN, Str_License) VALUES (0, 0, 0, 0, 201, '0', '');
