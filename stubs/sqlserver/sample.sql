-- Sample back office data matching the sample lookup files in stubs/data, for the start command.
insert into settings values ('N', 'N', 0);
insert into site values (1, 'MAIN HOSPITAL', 0);
insert into store values (10, 'MAIN', 'MAIN STORE', 1), (11, 'THEATRE1', 'THEATRE ONE STORE', 1);
insert into staff values (1, '1001', 'JANE SMITH'), (2, '2002', 'TOM BROWN');
insert into staffallow select 1, p, 'MAIN HOSPITAL' from unnest(array[100,103,104,105,107,110,112]) p;
insert into staffallow values (2, 100, 'MAIN HOSPITAL');
insert into uom values (1, 'EA'), (2, 'BOX');
insert into supplierlist values (1, 'ACME'), (2, 'MEDCO');
insert into productcatalogue values (100, 'SUT300', 'SUTURE 3-0', 'S-300', 'S-300', true),
    (101, 'IMP400', 'HIP IMPLANT', 'HIP-4', 'HIP-4', false), (102, 'GLV500', 'GLOVES', 'G500', 'G500', true);
insert into productsupplieritem values (100, 1, 1, 'S-300', 1, '', 0), (101, 2, 2, 'HIP-4', 1, 'RB1', 0),
    (102, 1, 1, 'G500', 2, '', 0);
insert into storecatalogue values (1, 10, 100, 'SUTURE 3-0', 1, '', false), (2, 10, 101, 'HIP IMPLANT', 2, 'RB1', true),
    (3, 10, 102, 'GLOVES', 1, '', false), (4, 11, 100, 'SUTURE 3-0', 1, '', false), (5, 11, 101, 'HIP IMPLANT', 2, 'RB1', true);
insert into storestockitem values (1, 10, 100, 50, '', null), (2, 10, 101, 5, 'LOT9', '2030-01-01');
insert into purchaseorderheader values (1, 'PO1001', 10);
insert into purchaseorderdetail values (1, 100, 20, 1), (1, 101, 3, 1);
insert into consumablepack values ('CON100', 'CONSUMABLE DRESSING PACK');
insert into pack_template values ('LAP', 'LAPAROTOMY SET', 'STEAM', 'WASH', 1, 'N', 'N'),
    ('MIN', 'MINOR OPS SET', 'STEAM', 'WASH', 1, 'N', 'N');
insert into pack values ('LAP100', 'LAP'), ('MIN200', 'MIN');
insert into processed values ('LAP100', '000000000001', 'REL'), ('MIN200', '000000000002', 'PRO');
insert into itemowner values ('MAIN', '000000000001');
