-- Sample rows for the portal's database, pointing at the directory stand-in beside this file: its
-- domain corp.example served on this machine (DomainControllerFQDN), a second domain entry served
-- by the same directory, their privileged account, and the signed-in administrator's role.
INSERT INTO [PR_PrivilegedAccounts] (PrivilegedAccountID, UserName, Password) VALUES (1, 'CN=Portal Reader,CN=Users,DC=corp,DC=example', 'Reader-Pass-1');
INSERT INTO [PR_PrivilegedAccounts] (PrivilegedAccountID, UserName, Password) VALUES (2, 'CN=Portal Reader,CN=Users,DC=corp,DC=example', 'Reader-Pass-1');
INSERT INTO [PR_ADDomains] (FQDN, ADDomainNetBIOS, ADDomainLDAP, DomainControllerFQDN, PrivilegedAccountID) VALUES ('corp.example', 'CORP', 'DC=corp,DC=example', '127.0.0.1', 1);
INSERT INTO [PR_ADDomains] (FQDN, ADDomainNetBIOS, ADDomainLDAP, DomainControllerFQDN, PrivilegedAccountID) VALUES ('lab.example', 'LAB', 'DC=lab,DC=example', 'localhost', 2);
INSERT INTO [SecurityAdministratorRoles] (UserID, Role) VALUES ('corp\secadmin', 'PR User Account Management');
INSERT INTO [Styling] (CSS) VALUES ('body { font-family: Arial, sans-serif; font-size: 13px; }');
