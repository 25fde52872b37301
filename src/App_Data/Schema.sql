-- The Laundry module's uniform requests, with the hospital, employee and department rows they read.
CREATE TABLE Hospital (
    HoCode TEXT PRIMARY KEY,
    LaundryQueryBackdays INTEGER NOT NULL
);
CREATE TABLE Department (
    DeptCode TEXT PRIMARY KEY,
    DeptName TEXT NOT NULL,
    DeptAlias TEXT NOT NULL
);
CREATE TABLE Employee (
    EmpCode TEXT PRIMARY KEY,
    EmpName TEXT NOT NULL,
    DeptCode TEXT NOT NULL REFERENCES Department (DeptCode)
);
-- Dates as yyyy-MM-dd text.
CREATE TABLE UniformRequest (
    DocNo INTEGER PRIMARY KEY,
    HRHOD TEXT NOT NULL CHECK (HRHOD IN ('HR', 'HOD')),
    RequestedBy TEXT NOT NULL REFERENCES Employee (EmpCode),
    ReferenceDate TEXT NOT NULL,
    EntryDate TEXT NOT NULL
);
CREATE TABLE UniformRequestLine (
    DocNo INTEGER NOT NULL REFERENCES UniformRequest (DocNo),
    LineNo INTEGER NOT NULL,
    EmpCode TEXT NOT NULL REFERENCES Employee (EmpCode),
    UniformType TEXT NOT NULL,
    Quantity INTEGER NOT NULL,
    PRIMARY KEY (DocNo, LineNo)
);
