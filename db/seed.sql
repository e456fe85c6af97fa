-- Small working sample: two branches, customers, salespersons, stores, items, stock and invoices.
INSERT INTO adbranch VALUES (1,'Main Branch'),(2,'City Branch');
INSERT INTO adsetup VALUES (1,'COMM1','4001'),(2,'COMM2','4001');
INSERT INTO adposting VALUES ('20250131');
-- USER1 is an ordinary user (type U), ADMIN a user of type A.
INSERT INTO aduserrights VALUES ('USER1','OESLSUpdt',1,1,1,1),('ADMIN','OESLSUpdt',1,1,1,1);

INSERT INTO glaccts (brancode,acctcode,acctdesc,address,telno,strno,pcatecode,isspers) VALUES
 (1,'C001','Ali Builders','5 Mall Road, Lahore','0300-1111111','STR-11',1,0),
 (1,'C002','Noor Interiors','22 Canal View, Lahore','0300-2222222','STR-22',2,0),
 (1,'S01','Imran Sales','','','',NULL,1),
 (1,'S02','Sara Sales','','','',NULL,1),
 (1,'4001','Sales Account','','','',NULL,0),
 (2,'C001','Ali Builders','5 Mall Road, Lahore','0300-1111111','STR-11',1,0),
 (2,'S01','Imran Sales','','','',NULL,1),
 (2,'4001','Sales Account','','','',NULL,0);

INSERT INTO icitembrands VALUES (1,'Master Tiles'),(2,'Sonex');
INSERT INTO icunits VALUES ('SQM','Square Metre'),('PCS','Pieces'),('SET','Set'),('BOX','Box');
INSERT INTO icitems (itemcode,itemdesc,pkngunit,packsize,wtpunit,unitwt,unitwidth,unitlength,saleprice,brandcode) VALUES
 (1001,'Floor Tile 60x60','SQM',8,1.44,22,60,60,1500,1),
 (1002,'Wall Tile 30x60','PCS',12,0,2,30,60,250,1),
 (1003,'Bath Set','SET',1,0,15,0,0,9000,2),
 (1004,'Tile Adhesive','BOX',10,0,20,0,0,3000,2);
INSERT INTO icitemrate VALUES
 (1001,1,'2025-01-01',1400,1),(1001,1,'2026-06-01',1450,2),(1001,2,'2025-01-01',1350,1),(1002,1,'2025-01-01',240,1);
INSERT INTO icloca (brancode,locacode,locadesc) VALUES (1,1,'Main Store'),(1,2,'Warehouse'),(2,3,'City Store');

-- Stock receipts (stcktran 1, drcrsign 1) and their batches.
INSERT INTO ictran (brancode,vochtype,vochno,tranno,vochdate,locacode,itemcode,qty,rate,amount,netamnt,stcktran,drcrtype,drcrsign,iscancel) VALUES
 (1,'PUR','26100001',1,'2026-10-01',1,1001,500,1000,500000,500000,1,'D',1,0),
 (1,'PUR','26100001',2,'2026-10-01',2,1001,200,1000,200000,200000,1,'D',1,0),
 (1,'PUR','26100001',3,'2026-10-01',1,1002,1000,150,150000,150000,1,'D',1,0),
 (1,'PUR','26100001',4,'2026-10-01',1,1003,10,6000,60000,60000,1,'D',1,0),
 (1,'PUR','26100001',5,'2026-10-01',1,1004,50,2000,100000,100000,1,'D',1,0),
 (2,'PUR','26100001',1,'2026-10-01',3,1001,100,1000,100000,100000,1,'D',1,0);
INSERT INTO ictrancons (brancode,vochdate,vochtype,vochno,locacode,itemcode,tranno,batchid,consentry,batchqty,batchrate,batchamnt,iscancel) VALUES
 (1,'2026-10-01','PUR','26100001',1,1001,1,'B2610-01',0,300,1000,300000,0),
 (1,'2026-10-01','PUR','26100001',1,1001,1,'B2610-02',0,200,1000,200000,0),
 (1,'2026-10-01','PUR','26100001',2,1001,2,'B2610-01',0,200,1000,200000,0),
 (1,'2026-10-01','PUR','26100001',1,1002,3,'B2610-01',0,1000,150,150000,0),
 (1,'2026-10-01','PUR','26100001',1,1003,4,'B2610-01',0,10,6000,60000,0),
 (1,'2026-10-01','PUR','26100001',1,1004,5,'B2610-01',0,50,2000,100000,0),
 (2,'2026-10-01','PUR','26100001',3,1001,1,'B2610-01',0,100,1000,100000,0);

-- Invoices: 26110001 ordinary, 26110002 cancelled, 26110003 with a sales return; one quotation.
INSERT INTO glmast (brancode,vochtype,vochno,vochdate,corrcode,corrdesc,prtyname,address,telno,spercode,sperdesc,cartamnt,invdisca,invdiscp,remarks,vochseqno,salesamnt,squoteno,sinvno,iscancel,entruser,entrdate) VALUES
 (1,'SLS','26110001','2026-11-05','C001','Ali Builders','Ali Builders','5 Mall Road, Lahore','0300-1111111','S01','Imran Sales',500,0,0,'First sample',21,35260,'',NULL,0,'USER1','20261105 10:00'),
 (1,'SLS','26110002','2026-11-12','C002','Noor Interiors','Noor Interiors','22 Canal View, Lahore','0300-2222222','S02','Sara Sales',0,0,0,'Cancelled sample',21,3000,'',NULL,1,'USER1','20261112 10:00'),
 (1,'SLS','26110003','2026-11-20','C001','Ali Builders','Ali Builders','5 Mall Road, Lahore','0300-1111111','S01','Imran Sales',0,0,0,'Returned sample',21,14500,'',NULL,0,'USER1','20261120 10:00'),
 (1,'SRT','26110001','2026-11-25','C001','Ali Builders','Ali Builders','5 Mall Road, Lahore','0300-1111111','S01','Imran Sales',0,0,0,'Return',22,2900,'','26110003',0,'USER1','20261125 10:00'),
 (1,'SQT','26110001','2026-11-01','C002','Noor Interiors','Noor Interiors','22 Canal View, Lahore','0300-2222222','S02','Sara Sales',0,0,0,'Quotation',20,2700,'',NULL,0,'USER1','20261101 10:00'),
 (2,'SLS','26110001','2026-11-07','C001','Ali Builders','Ali Builders','5 Mall Road, Lahore','0300-1111111','S01','Imran Sales',0,0,0,'City sample',21,14500,'',NULL,0,'USER1','20261107 10:00');
INSERT INTO ictran (brancode,vochtype,vochno,tranno,vochdate,locacode,itemcode,itemdesc,pkngunit,qty,qtyc,qtyp,rate,amount,discpct,discamnt,netamnt,invdiscp,invdisca,stcktran,drcrtype,drcrsign,crqty,cramount,iscancel) VALUES
 (1,'SLS','26110001',1,'2026-11-05',1,1001,'Floor Tile 60x60','SQM',20,13,7,1450,29000,0,0,29000,0,0,1,'C',-1,20,29000,0),
 (1,'SLS','26110001',2,'2026-11-05',1,1002,'Wall Tile 30x60','PCS',24,0,24,240,5760,0,0,5760,0,0,1,'C',-1,24,5760,0),
 (1,'SLS','26110002',1,'2026-11-12',1,1004,'Tile Adhesive','BOX',1,0,0,3000,3000,0,0,3000,0,0,1,'C',-1,1,3000,1),
 (1,'SLS','26110003',1,'2026-11-20',1,1001,'Floor Tile 60x60','SQM',10,6,7,1450,14500,0,0,14500,0,0,1,'C',-1,10,14500,0),
 (1,'SQT','26110001',1,'2026-11-01',1,1003,'Bath Set','SET',1,0,1,2700,2700,0,0,2700,0,0,0,'C',0,0,0,0),
 (2,'SLS','26110001',1,'2026-11-07',3,1001,'Floor Tile 60x60','SQM',10,6,7,1450,14500,0,0,14500,0,0,1,'C',-1,10,14500,0);
INSERT INTO ictrancons (brancode,vochdate,vochtype,vochno,locacode,itemcode,tranno,batchid,consentry,batchqty,batchrate,batchamnt,iscancel) VALUES
 (1,'2026-11-05','SLS','26110001',1,1001,1,'B2610-01',1,-20,0,0,0),
 (1,'2026-11-05','SLS','26110001',1,1002,2,'B2610-01',1,-24,0,0,0),
 (1,'2026-11-12','SLS','26110002',1,1004,1,'B2610-01',1,-1,0,0,1),
 (1,'2026-11-20','SLS','26110003',1,1001,1,'B2610-01',1,-10,0,0,0),
 (2,'2026-11-07','SLS','26110001',3,1001,1,'B2610-01',1,-10,0,0,0);
INSERT INTO gltran (brancode,vochtype,vochno,vochdate,tranno,acctcode,narration,dramount,cramount,iscancel) VALUES
 (1,'SLS','26110001','2026-11-05',1,'C001','SLS 26110001',35260,0,0),(1,'SLS','26110001','2026-11-05',2,'4001','SLS 26110001',0,35260,0),
 (1,'SLS','26110003','2026-11-20',1,'C001','SLS 26110003',14500,0,0),(1,'SLS','26110003','2026-11-20',2,'4001','SLS 26110003',0,14500,0),
 (2,'SLS','26110001','2026-11-07',1,'C001','SLS 26110001',14500,0,0),(2,'SLS','26110001','2026-11-07',2,'4001','SLS 26110001',0,14500,0);
