-- The back office database as the program's queries use it (SQLServerStuff.vb), for the
-- SQL Server stand-in on PostgreSQL. Loading it again empties every table.
drop schema if exists public cascade;
drop schema if exists dbo cascade;
create schema public;
create schema dbo;

create table site (siteid int primary key, sitecode text, deleted int default 0);
create table store (storeid int primary key, storecode text, storename text, siteid int);
create table staff (staffid int primary key, staffcode text, staffname text);
create table staffallow (staffid int, permission int, sitecode text);
create table uom (uomid int primary key, code text);
create table supplierlist (supplierlistid int primary key, suppliercode text);
create table productcatalogue (maqsid int primary key, itemcode text, productdescription text,
    lastpartnumber text, cleanpartnumber text, nonsterile boolean default false);
create table productsupplieritem (maqsid int, supplierlistid int, originalsupplierid int,
    partnumber text, uomid int, rebatecode text, deleted int default 0);
create table storecatalogue (storecatalogueid int primary key, storeid int, maqsid int,
    productdescription text, defaultposupplierlistid int, rebatecode text, istrack boolean default false);
create table storestockitem (storestockitemid int primary key, storeid int, maqsid int, qty int,
    lotnumber text, expirydate timestamp);
create table purchaseorderheader (purchaseorderheaderid int primary key, orderid text, storeid int);
create table purchaseorderdetail (purchaseorderheaderid int, maqsid int, qtyonbackorder int, uomid int);
create table gs1 (gtin text, part_number text);
create table consumablepack (packcode text, packdescription text);
create table pack_template (pt_code text, description text, ster_combo text, wash_combo text,
    weightingid int, tracked text, biocheck text);
create table pack (itemcode text, pt_code text);
create table inst_template (it_code text, specialproc text);
create table pack_instruments (pack_itemcode text, it_code text);
create table processed (itemcode text, serialno text, endofcycle text);
create table used (serialno text, patientid text);
create table serialtrans (serialno text, seq int, detail text);
create table itemowner (accountno text, serialno text);
create table settings (noinventory text, strict_assigns text, usepph int);
create table patient (patientid int primary key, mrn text, name text, dob timestamp, site_id text);
create table theatre (theatreid int primary key, theatreroom text, siteid int);
create table patientprocedureheader (patientprocedureheaderid int primary key, proceduredate timestamp,
    mrn text, casenumber text, refnumber text, statusid int, deleted int default 0);
create table patientproceduredetail (patientprocedureheaderid int, storeid int, itemcode text, qty int,
    seriallotnumber text, itemtypefromid int default 0, deleted int default 0);
create table surgeonlist (surgeonlistid int primary key, providerref text, surgeonname text);
create table procedurelist (procedurelistid int primary key, procedurecode text, proceduredescription text);
create table preferencecategory (preferencecategoryid int primary key, autoassign int);
create table preferencecardheader (preferencecardheaderid int primary key, procedurelistid int,
    surgeonlistid int, storeid int, siteid int);
create table preferencecarddetail (preferencecardheaderid int, maqsid int, itemcode text, qty int,
    preferencecategoryid int);

-- T-SQL's isnull and getdate.
create function isnull(a text, b text) returns text language sql immutable as 'select coalesce(a, b)';
create function isnull(a int, b int) returns int language sql immutable as 'select coalesce(a, b)';
-- A whole number stands for that many days after 1 January 1900, as a SQL Server datetime.
create function isnull(a timestamp, b int) returns timestamp language sql immutable
    as $$select coalesce(a, timestamp '1900-01-01' + b * interval '1 day')$$;
create function getdate() returns timestamp language sql as 'select localtimestamp';

-- One row for a known operator: AddAllow says whether the operator holds the permission at the site.
create function ufn_getstaffallow(op text, perm int, site text)
    returns table (addallow boolean, staffname text, staffid int) language sql as $$
    select exists (select 1 from staffallow a where a.staffid = s.staffid and a.permission = perm
                   and a.sitecode = site), s.staffname, s.staffid
    from staff s where s.staffcode = op $$;

-- W unknown, C consumable pack, P pack, S any other catalogue item.
create function dbo.getitemtype(code text) returns text language sql as $$
    select case when exists (select 1 from consumablepack where packcode = code) then 'C'
                when exists (select 1 from pack where itemcode = code) then 'P'
                when exists (select 1 from productcatalogue where itemcode = code) then 'S'
                else 'W' end $$;
