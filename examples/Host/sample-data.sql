-- Branches and employees for trying the form: one without a branch, one cancelled, one O'Brien.
insert into adbranches (brancode, brandesc) values ('HO', 'Head Office');
insert into adbranches (brancode, brandesc) values ('WS', 'West Store');
insert into HREmp (empcode, empname, brancode, iscancel) values (101, 'Asha Verma', 'HO', 0);
insert into HREmp (empcode, empname, brancode, iscancel) values (102, 'Sean O''Brien', 'WS', 0);
insert into HREmp (empcode, empname, brancode, iscancel) values (103, 'Ravi Kumar', null, null);
insert into HREmp (empcode, empname, brancode, iscancel) values (104, 'Meena Shah', 'HO', 1);
