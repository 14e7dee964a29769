-- The tables and columns that denying an access request reads and deletes.
CREATE TABLE PasswordLists (
    PasswordListID serial PRIMARY KEY,
    PasswordList varchar(255) NOT NULL
);

CREATE TABLE AccessRequests (
    AccessRequestID serial PRIMARY KEY,
    PasswordListID integer NOT NULL REFERENCES PasswordLists,
    EmailAddress varchar(255) NOT NULL
);
