-- The portal's tables that the import page reads and writes.
CREATE TABLE [PR_ADDomains] (ADDomainID INTEGER PRIMARY KEY, FQDN TEXT NOT NULL, ADDomainNetBIOS TEXT NOT NULL, ADDomainLDAP TEXT, DomainControllerFQDN TEXT, PrivilegedAccountID INTEGER);
CREATE TABLE [PR_PrivilegedAccounts] (PrivilegedAccountID INTEGER PRIMARY KEY, UserName TEXT NOT NULL, Password TEXT NOT NULL);
CREATE TABLE [PR_Users] (PRUserID INTEGER PRIMARY KEY, UserSID TEXT, UserID TEXT, FirstName TEXT, Surname TEXT, EmailAddress TEXT, UserPrincipalName TEXT, PasswordLastChanged DATETIME, MaximumPasswordAge REAL, CannotChangePassword BOOLEAN, PasswordNeverExpires BOOLEAN, OTPEnabled BOOLEAN, OTPMethod TEXT);
CREATE TABLE [SecurityAdministratorRoles] (UserID TEXT NOT NULL, Role TEXT NOT NULL);
CREATE TABLE [DebugInfo] (DebugInfoID INTEGER PRIMARY KEY, DateTime DATETIME, Category TEXT, Message TEXT, Level TEXT, Page TEXT, UserID TEXT);
CREATE TABLE [PR_Licenses] (NumberOfLicenses INTEGER NOT NULL);
CREATE TABLE [PR_VerificationPolicyDefaults] (OTPEnabled BOOLEAN, OTPMethod TEXT);
CREATE TABLE [Styling] (CSS TEXT);

INSERT INTO [PR_VerificationPolicyDefaults] (OTPEnabled, OTPMethod) VALUES (1, 'Email');
