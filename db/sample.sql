-- A small sample hospital.
insert into doctors values ('D001', 'Anil Kumar'), ('D002', 'Meera Nair');

insert into patients values
    ('PT0000001', 'JOHN MATHEW', 'Male', '1980-03-15'),
    ('PT0000002', 'SARA..THOMAS', 'Female', '1992-07-01'),
    ('PT0000003', 'RAVI SHANKAR', 'Male', '1965-11-20'),
    ('PT0000004', 'LATHA MENON', 'Female', '2001-01-05');

insert into nursing_stations values ('NS1', 'First Floor Ward'), ('NS2', 'Second Floor Ward'), ('NS3', 'Intensive Care Unit');

insert into room_types values
    ('RT01', 'General Ward', 'N', 'C'),
    ('RT02', 'Semi Private Room', 'N', 'C'),
    ('RT03', 'Private Room', 'N', 'S'),
    ('RT04', 'Medical ICU', 'Y', 'S');

insert into room_categories values ('RC01', 'General'), ('RC02', 'Insurance'), ('RC03', 'Corporate');

insert into beds values
    ('B101', '101-A', 'Room 101', 'RT02', 'NS1'),
    ('B102', '101-B', 'Room 101', 'RT02', 'NS1'),
    ('B201', '201', 'Room 201', 'RT03', 'NS2'),
    ('B202', '201-BY', 'Room 201', 'RT03', 'NS2'),
    ('B301', 'ICU-1', null, 'RT04', 'NS3');

insert into admissions values
    ('IP0001', 'PT0000001', 'D001', '2026-12-10 09:30:00', null),
    ('IP0002', 'PT0000002', 'D002', '2026-12-12 14:05:09', null),
    ('IP0003', 'PT0000003', 'D001', '2026-12-01 08:00:00', '2026-12-08 11:00:00');

insert into bed_allocations (ip_no, bd_code, rc_code, occup_by, occup_date, release_date) values
    ('IP0001', 'B101', 'RC01', 'P', '2026-12-10 09:45:00', null),
    ('IP0002', 'B201', 'RC02', 'P', '2026-12-12 14:30:00', null),
    ('IP0002', 'B202', 'RC02', 'B', '2026-12-12 14:35:00', null),
    ('IP0003', 'B102', 'RC01', 'P', '2026-12-01 08:15:00', '2026-12-08 11:00:00');

-- An earlier request, confirmed, and a pending one for the second admission; one made at another hospital.
insert into shift_requests (pt_no, ip_no, bd_code, ns_code, rc_code, rt_code, occup_by, req_rt_code, req_rc_code, req_icu,
                            remarks, do_code, user_code, ho_code, req_date, ip_status, shift_status, assess_status) values
    ('PT0000002', 'IP0002', 'B201', 'NS2', 'RC02', 'RT03', 'P', 'RT02', 'RC02', 'N',
     'Asked for a shared room', 'D002', 'NURSE2', 'H01', '2026-12-12 16:00:00', 'C', 'C', 'C'),
    ('PT0000002', 'IP0002', 'B201', 'NS2', 'RC02', 'RT03', 'P', 'RT04', 'RC02', 'Y',
     'Needs close monitoring', 'D002', 'NURSE2', 'H01', '2026-12-13 10:15:00', 'P', 'P', 'P'),
    ('PT0000002', 'IP0002', 'B201', 'NS2', 'RC02', 'RT03', 'P', 'RT01', 'RC01', 'N',
     'Made at the other hospital', 'D002', 'NURSE3', 'H02', '2026-12-13 11:00:00', 'P', 'P', 'P');

insert into settings values ('ASSESSMENT_ENABLED', 'Y');
