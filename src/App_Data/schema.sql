CREATE TABLE AccountTypes (
    AccountTypeID INTEGER PRIMARY KEY,
    AccountType TEXT NOT NULL,
    ImageFileName TEXT NOT NULL DEFAULT '',
    ImageData BLOB,
    Managed INTEGER NOT NULL DEFAULT 0
);
CREATE TABLE SecurityAdminRoles (
    UserID TEXT NOT NULL,
    Role TEXT NOT NULL
);
