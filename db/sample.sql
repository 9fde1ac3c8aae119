-- Sample data for the start command and the tests; the sign-in stand-in (stubs/htpasswd) knows these users.
INSERT INTO Users (UserID, UserName) VALUES (1, 'alice'), (2, 'bob'), (3, 'carol'), (4, 'dave');

INSERT INTO PasswordLists (PasswordListID, PasswordList, Description, RequestPermission) VALUES
    (1, 'Network Devices', 'Routers, switches and firewalls', 'View'),
    (2, 'Finance Systems', 'Accounting and payroll', 'View');

INSERT INTO Passwords (PasswordID, PasswordListID, Title, Description) VALUES
    (1, 1, 'Core Router <admin>', 'Console login of the core router'),
    (2, 1, 'Edge Firewall', 'Web interface'),
    (3, 2, 'Payroll Database', 'Database owner account');

INSERT INTO PasswordListAdministrators (PasswordListID, UserID) VALUES (1, 2), (1, 3), (2, 4);
