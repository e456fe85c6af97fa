-- Tables and columns that the sales invoice form's SQL names, for MariaDB.
-- Audit dates (entrdate, updtdate, cancdate) and the posted period (adposting.postdate)
-- are kept as text, as the form writes and compares them.
DROP TABLE IF EXISTS adbranch, adsetup, adposting, aduserrights, glaccts, glmast, gltran,
  icitems, icitemrate, icloca, icitembrands, icunits, ictran, ictrancons, icitemstock;

CREATE TABLE adbranch (brancode INT PRIMARY KEY, brandesc VARCHAR(60));
CREATE TABLE adsetup (brancode INT PRIMARY KEY, commcode VARCHAR(20), salesacct VARCHAR(20));
CREATE TABLE adposting (postdate VARCHAR(8));
CREATE TABLE aduserrights (userid VARCHAR(20), formname VARCHAR(40), alowadd TINYINT, alowedt TINYINT,
  alowdel TINYINT, alowprnt TINYINT, PRIMARY KEY (userid, formname));

CREATE TABLE glaccts (brancode INT, acctcode VARCHAR(20), acctdesc VARCHAR(100), address VARCHAR(200),
  telno VARCHAR(40), strno VARCHAR(40), pcatecode INT, isspers TINYINT DEFAULT 0,
  PRIMARY KEY (brancode, acctcode));

CREATE TABLE glmast (brancode INT, vochtype VARCHAR(5), vochno VARCHAR(20), vochdate DATE,
  refno VARCHAR(30), refdate DATE, squoteno VARCHAR(20), sorderno VARCHAR(20), sinvtype VARCHAR(5),
  sinvno VARCHAR(20), corrcode VARCHAR(20), corrdesc VARCHAR(100), prtyname VARCHAR(100),
  address VARCHAR(200), telno VARCHAR(40), spercode VARCHAR(20), sperdesc VARCHAR(100),
  cartamnt DECIMAL(18,4), invdisca DECIMAL(18,4), invdiscp DECIMAL(18,4), remarks VARCHAR(250),
  vochseqno INT, salesamnt DECIMAL(18,4),
  footer1 VARCHAR(100), footer2 VARCHAR(100), footer3 VARCHAR(100), footer4 VARCHAR(100), footer5 VARCHAR(100),
  collmode VARCHAR(10), cheqno VARCHAR(20), cheqdate DATE, cheqbank VARCHAR(60), collamnt DECIMAL(18,4),
  collcash DECIMAL(18,4), collcheq DECIMAL(18,4), adjcode VARCHAR(20), adjamnt DECIMAL(18,4),
  smsno VARCHAR(40), emailid VARCHAR(60), projcode VARCHAR(20), projdesc VARCHAR(60),
  commcode2 VARCHAR(20), commdesc2 VARCHAR(60), commamnt2 DECIMAL(18,4), commremarks2 VARCHAR(100),
  plumbcode VARCHAR(20), plumbdesc VARCHAR(60), plumbchgs DECIMAL(18,4),
  cardcode VARCHAR(20), carddesc VARCHAR(60), cardchgs DECIMAL(18,4), cardcd VARCHAR(20),
  collcard DECIMAL(18,4), cardno VARCHAR(30), cardbank VARCHAR(60),
  iscancel INT DEFAULT 0, cancuser VARCHAR(20), cancdate VARCHAR(20), entruser VARCHAR(20),
  entrdate VARCHAR(20), updtuser VARCHAR(20), updtdate VARCHAR(20),
  PRIMARY KEY (brancode, vochtype, vochno));

CREATE TABLE gltran (brancode INT, vochtype VARCHAR(5), vochno VARCHAR(20), vochdate DATE, tranno INT,
  acctcode VARCHAR(20), narration VARCHAR(100), dramount DECIMAL(18,4), cramount DECIMAL(18,4),
  iscancel INT DEFAULT 0);

CREATE TABLE icitembrands (brandcode INT PRIMARY KEY, branddesc VARCHAR(60));
CREATE TABLE icunits (unitcode VARCHAR(10) PRIMARY KEY, unitdesc VARCHAR(40));
CREATE TABLE icitems (itemcode INT PRIMARY KEY, itemdesc VARCHAR(200), pkngunit VARCHAR(10),
  packsize DECIMAL(18,4), wtpunit DECIMAL(18,4), unitwt DECIMAL(18,4), unitwidth DECIMAL(18,4),
  unitlength DECIMAL(18,4), saleprice DECIMAL(18,4), brandcode INT, iscancel INT DEFAULT 0, inactive INT DEFAULT 0);
CREATE TABLE icitemrate (itemcode INT, pcatecode INT, effedate DATE, saleprice DECIMAL(18,4), batchrate DECIMAL(18,4));
CREATE TABLE icloca (brancode INT, locacode INT PRIMARY KEY, locadesc VARCHAR(60), iscancel INT DEFAULT 0, inactive INT DEFAULT 0);

CREATE TABLE ictran (brancode INT, vochtype VARCHAR(5), vochno VARCHAR(20), tranno INT, vochdate DATE,
  locacode INT, itemcode INT, itemdesc VARCHAR(200), batchid VARCHAR(40), pkngunit VARCHAR(10), baseunit VARCHAR(10),
  qty DECIMAL(18,4), qtyc DECIMAL(18,4), qtyp DECIMAL(18,4), rate DECIMAL(18,4), amount DECIMAL(18,4),
  discpct DECIMAL(18,4), discamnt DECIMAL(18,4), staxpct DECIMAL(18,4), staxamnt DECIMAL(18,4), netamnt DECIMAL(18,4),
  invdiscp DECIMAL(18,4), invdisca DECIMAL(18,4), commpct DECIMAL(18,4), commamnt DECIMAL(18,4), qtydsp DECIMAL(18,4),
  calccost INT, costqty DECIMAL(18,4), costrate DECIMAL(18,4), costamnt DECIMAL(18,4),
  stcktran INT, vochtypeno INT, drcrtype CHAR(1), drcrsign INT,
  drqty DECIMAL(18,4), dramount DECIMAL(18,4), crqty DECIMAL(18,4), cramount DECIMAL(18,4),
  consqty DECIMAL(18,4), retqty DECIMAL(18,4), balqty DECIMAL(18,4), othramnt DECIMAL(18,4), iscancel INT DEFAULT 0);

CREATE TABLE ictrancons (brancode INT, vochdate DATE, vochtype VARCHAR(5), vochno VARCHAR(20), locacode INT,
  itemcode INT, tranno INT, batchid VARCHAR(40), consentry INT, batchqty DECIMAL(18,4), batchrate DECIMAL(18,4),
  batchamnt DECIMAL(18,4), iscancel INT DEFAULT 0);

CREATE TABLE icitemstock (brancode INT, vochtype VARCHAR(5), vochno VARCHAR(20), locacode INT, itemcode INT,
  stockqty DECIMAL(18,4), iscancel INT DEFAULT 0);
