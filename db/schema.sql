-- The module's tables, with the columns that its screens and dialogs read.
create table if not exists HMRecMast (
  entrydate date, PaymentMode varchar(20), receiptno varchar(20), mrno int, patientname varchar(100),
  drname varchar(100), consultation decimal(12,2), Surgery_Name varchar(100), DayCare decimal(12,2),
  Discount decimal(12,2), NetAmount decimal(12,2), PaidAmount decimal(12,2), Remainingamount decimal(12,2),
  staffshift varchar(20), iscancel int);
create table if not exists gltranlink (vochtype varchar(10), vochno varchar(20), vochdate date);
create table if not exists HMConsultants (conscode varchar(20), consdesc varchar(100), iscancel int);
create table if not exists HMApp (
  appid int, consid varchar(20), drname varchar(100), appdate date, napptimeampm varchar(2), napptimehr int,
  napptimemn int, napptimehr24 int, apptime varchar(10), bdate date, mrno int, patientname varchar(100),
  cell varchar(30), phone varchar(30), contact varchar(30), userid varchar(20), fuori varchar(10),
  reminder varchar(100), remarks varchar(200), iscancel int);
create table if not exists hmpatients (mrno int);
create table if not exists glmast (
  brancode int, vochtype varchar(10), vochno varchar(20), vochdate date, corrcode varchar(20),
  PrtyName varchar(100), SperCode varchar(20), refno varchar(30), porno varchar(20), squoteno varchar(20),
  iscancel int);
create table if not exists ictran (
  brancode int, vochtype varchar(10), vochno varchar(20), tranno int, itemcode varchar(20), qty decimal(12,3),
  rate decimal(12,2), amount decimal(12,2), discamnt decimal(12,2), staxamnt decimal(12,2), netamnt decimal(12,2));
create table if not exists glaccts (brancode int, acctcode varchar(20), acctdesc varchar(100));
create table if not exists icitems (itemcode varchar(20), RefItemCode varchar(20), itemdesc varchar(100), brandcode varchar(20));
create table if not exists icitembrands (brandcode varchar(20), branddesc varchar(100));
create table if not exists adusers (
  userid varchar(20), username varchar(100), userpwd varchar(100), emailid varchar(100), usertype varchar(1),
  bdateentry int, noofbdays int, defaultmodule varchar(20), Appalow_cons1 int, entruser varchar(20),
  entrdate datetime, islocked int, lockuser varchar(20), lockdate datetime, inactive int, inactuser varchar(20),
  inactdate datetime, iscancel int, cancuser varchar(20), cancdate datetime, updtuser varchar(20),
  updtdate datetime, userinvisible int);
create table if not exists adsetup (reportlimitdays int, findautorefr int);
