-- Sample back office data matching the sample lookup files in stubs/data, for the start command.
insert into settings values ('N', 'N', 1);
insert into site values (1, 'MAIN HOSPITAL', 0);
insert into store values (10, 'MAIN', 'MAIN STORE', 1), (11, 'THEATRE1', 'THEATRE ONE STORE', 1);
insert into staff values (1, '1001', 'JANE SMITH'), (2, '2002', 'TOM BROWN');
insert into staffallow select 1, p, 'MAIN HOSPITAL' from unnest(array[100,103,104,105,107,110,112]) p;
insert into staffallow values (2, 100, 'MAIN HOSPITAL');
insert into theatre values (5, 'THEATRE A', 1), (6, 'THEATRE B', 1);
insert into patient values (1, 'M100', 'JOHN DOE', '1970-05-01', 'MAIN HOSPITAL'),
    (2, 'M200', 'ANN ONE', null, 'MAIN HOSPITAL'), (3, 'M200', 'ANN TWO', '1980-01-02', 'MAIN HOSPITAL');
insert into uom values (1, 'EA'), (2, 'BOX');
insert into supplierlist values (1, 'ACME'), (2, 'MEDCO');
insert into productcatalogue values (100, 'SUT300', 'SUTURE 3-0', 'S-300', 'S-300', true),
    (101, 'IMP400', 'HIP IMPLANT', 'HIP-4', 'HIP-4', false), (102, 'GLV500', 'GLOVES', 'G500', 'G500', true);
insert into productsupplieritem values (100, 1, 1, 'S-300', 1, '', 0), (101, 2, 2, 'HIP-4', 1, 'RB1', 0),
    (102, 1, 1, 'G500', 2, '', 0);
insert into storecatalogue values (1, 10, 100, 'SUTURE 3-0', 1, '', false), (2, 10, 101, 'HIP IMPLANT', 2, 'RB1', true),
    (3, 10, 102, 'GLOVES', 1, '', false), (4, 11, 100, 'SUTURE 3-0', 1, '', false), (5, 11, 101, 'HIP IMPLANT', 2, 'RB1', true);
insert into storestockitem values (1, 10, 100, 50, '', null), (2, 10, 101, 5, 'LOT9', '2030-01-01'),
    (3, 10, 101, 5, 'OLD1', '2020-01-01');
insert into purchaseorderheader values (1, 'PO1001', 10);
insert into purchaseorderdetail values (1, 100, 20, 1), (1, 101, 3, 1);
insert into consumablepack values ('CON100', 'CONSUMABLE DRESSING PACK');
insert into pack_template values ('LAP', 'LAPAROTOMY SET', 'STEAM', 'WASH', 1, 'N', 'N'),
    ('MIN', 'MINOR OPS SET', 'STEAM', 'WASH', 1, 'N', 'N');
insert into pack values ('LAP100', 'LAP'), ('MIN200', 'MIN'), ('SCOPE1', 'LAP');
-- Packs in each status: released, unchecked, defective (with its reason), in use, pre-allocated.
insert into processed values ('LAP100', '000000000001', 'REL'), ('MIN200', '000000000002', 'PRO'),
    ('SCOPE1', '000000000003', 'DEF'), ('LAP100', '000000000004', 'USE'), ('MIN200', '000000000005', 'REL');
insert into serialtrans values ('000000000003', 1, 'TORN WRAP');
insert into used values ('000000000004', 'M100');
insert into patientprocedureheader values (1, current_date, '', '', 'REF9', 0, 0), (2, current_date, 'M100', '', '', 1, 0);
insert into patientproceduredetail values (1, 10, 'MIN200', 1, '000000000005', 0, 0), (2, 10, 'SUT300', 3, '', 0, 0);
insert into surgeonlist values (1, 'DR1', 'DR HOUSE');
insert into procedurelist values (1, 'HIP', 'HIP REPLACEMENT');
insert into preferencecategory values (1, 1);
insert into preferencecardheader values (1, 1, 1, 10, 1);
insert into preferencecarddetail values (1, 100, 'SUT300', 2, 1), (1, 102, 'GLV500', 1, 1), (1, 101, 'IMP400', 1, 1);
insert into itemowner values ('MAIN', '000000000001'), ('MAIN', '000000000005');
