-- The application's tables that the Request Password List Access popup reads and writes.
CREATE TABLE Users (
    UserID serial PRIMARY KEY,
    UserName text NOT NULL UNIQUE
);

-- RequestPermission is the permission that a request for access to the list asks for.
CREATE TABLE PasswordLists (
    PasswordListID serial PRIMARY KEY,
    PasswordList text NOT NULL,
    Description text NOT NULL DEFAULT '',
    RequestPermission text NOT NULL
);

CREATE TABLE Passwords (
    PasswordID serial PRIMARY KEY,
    PasswordListID integer NOT NULL REFERENCES PasswordLists,
    Title text NOT NULL,
    Description text NOT NULL DEFAULT ''
);

CREATE TABLE PasswordListAdministrators (
    PasswordListID integer NOT NULL REFERENCES PasswordLists,
    UserID integer NOT NULL REFERENCES Users,
    PRIMARY KEY (PasswordListID, UserID)
);

-- PasswordID is null for a request for the whole list.
CREATE TABLE AccessRequests (
    AccessRequestID serial PRIMARY KEY,
    PasswordListID integer NOT NULL REFERENCES PasswordLists,
    PasswordID integer REFERENCES Passwords,
    RequestedByUserID integer NOT NULL REFERENCES Users,
    SentToUserID integer NOT NULL REFERENCES Users,
    Permission text NOT NULL,
    Reason text NOT NULL,
    RequestedAt timestamp NOT NULL DEFAULT now()
);
