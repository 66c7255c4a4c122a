-- AP105's tables: the menu categories, their notes and items, the code descriptions and the
-- parameters that the program reads.
create table menutype (
    rno serial primary key,
    typeno integer not null,
    typename varchar(40),
    price1cap varchar(20),
    price2cap varchar(20),
    price3cap varchar(20),
    discount numeric,
    remark varchar(100),
    filedate timestamp,
    upddate timestamp
);

create table menunote (
    typeno integer not null,
    listno integer not null,
    itemnote varchar(40)
);

create table menuitem (
    typeno integer not null,
    itemno integer not null,
    itemcode varchar(20),
    itemname varchar(40),
    opencode varchar(1),
    price1 numeric,
    price2 numeric,
    price3 numeric,
    itemtype varchar(4),
    kptype varchar(10),
    remark varchar(100),
    ctrlflag varchar(10)
);

create table codetable (
    codetype varchar(20) not null,
    code varchar(20) not null,
    dscp varchar(40)
);

create table param (
    paramname varchar(40) primary key,
    paramvalue varchar(200)
);
