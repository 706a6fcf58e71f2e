-- The company database's tables that the Attendance Register reads and writes.
create table adbranches (brancode varchar(10) not null primary key, brandesc varchar(100));
create table HREmp (empcode int not null primary key, empname varchar(100), brancode varchar(10), iscancel int);
create table HRAtndTypes (atndtypecode varchar(5) not null primary key);
insert into HRAtndTypes (atndtypecode) values ('P');
insert into HRAtndTypes (atndtypecode) values ('A');
insert into HRAtndTypes (atndtypecode) values ('O');
create table HRPeriods (yearid int not null, monid int not null, perddate datetime not null primary key);
create table HRTran (doctype varchar(10) not null, empcode int not null, docdate datetime not null, yearid int, monid int, dayid int, atndtypecode varchar(5), timein varchar(10), timeout varchar(10), iscancel int, primary key (doctype, empcode, docdate));
