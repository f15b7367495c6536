-- The master rows the form needs to start: two branches, their accounts (2000 is a control
-- account, which takes no entries) and a project.
insert into adbranches (brancode, brandesc) values (1, 'Head Office'), (2, 'City Branch');
insert into glaccts (brancode, acctcode, acctdesc, ctrldetl) values
  (1, '1000', 'Cash in Hand', 2),
  (1, '1100', 'Bank Account', 2),
  (1, '2000', 'Trade Debtors', 1),
  (1, '4000', 'Sales', 2),
  (2, '1000', 'Petty Cash', 2),
  (2, '4000', 'Branch Sales', 2);
insert into glprojects (brancode, projcode, projdesc) values (1, 1, 'General');
