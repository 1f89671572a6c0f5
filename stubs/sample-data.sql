-- Sample data for a new database made by 'bash run.sh start': sign in as HALO\alice.
INSERT INTO UserAccounts (UserID, FirstName, Surname) VALUES ('HALO\alice', 'Alice', 'Archer'), ('HALO\bob', 'Bob', 'Baker'), ('HALO\carol', 'Carol', 'Cole'), ('HALO\dave', 'Dave', 'Dunn');
INSERT INTO SecurityGroups (SecurityGroupID, SecurityGroupName, ADSecurityGroup) VALUES (1, 'IT Security', 1), (2, 'Helpdesk Leads', 0);
INSERT INTO SecurityGroupsMembership (SecurityGroupID, UserID) VALUES (1, 'HALO\bob'), (1, 'HALO\carol'), (2, 'HALO\dave');
INSERT INTO SecurityAdmins (SecurityAdminID, UserID, SecurityGroupID) VALUES (1, 'HALO\alice', NULL), (2, NULL, 1);
INSERT INTO SecurityAdminRoles (SecurityAdminID, RoleName) VALUES (1, 'PS Security Administrators'), (1, 'Auditing'), (2, 'Auditing');
