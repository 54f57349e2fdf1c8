-- Form security (MySecurity): one row per control, menu item, tab page or grid column of a form.
-- readonly locks the object, myremove hides it; mysecurityobjectname is the menu item, tab page's
-- TabControl or grid column caption ('' for the control itself).
create table securityobjects (
    securityobjectkey integer primary key,
    mandantnr integer not null default 1,
    formularname text not null default '',
    myobject text not null default '',
    mysecurityobjectname text not null default '',
    myobjecttype text not null default '',
    mylevel integer not null default 0,
    caption text not null default '',
    readonly boolean not null default false,
    myremove boolean not null default false
);

-- The rows of a form for one client (Set_Form_Security, Set_Class_Security, Set_Menu_Security).
create function select_security_session(formularname text, session_mandnrid integer)
returns setof securityobjects language sql stable as $$
    select * from securityobjects where securityobjects.formularname = $1 and mandantnr = $2
    order by securityobjectkey
$$;

-- All rows of a form (Check_Obsoloet, Delete_Obsoloet).
create function select_security_form(formularname text)
returns setof securityobjects language sql stable as $$
    select * from securityobjects where securityobjects.formularname = $1 order by securityobjectkey
$$;

-- The key is unique over all clients; mandantnr is taken as the caller sends it.
create function delete_security_object(key integer, mandantnr integer)
returns void language sql as $$
    delete from securityobjects where securityobjectkey = $1
$$;

-- Sample: the report window's "Design" box is locked for client 2 (client 1, the program's, keeps it).
insert into securityobjects (securityobjectkey, mandantnr, formularname, myobject, mysecurityobjectname, myobjecttype, readonly, myremove)
values (1, 2, 'frmAuswertung', 'CheckBox1', '', 'CheckBox', true, false);
